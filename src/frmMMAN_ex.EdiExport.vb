' Builds a fixed-width EDI text file, HMAN.txt, from the bills of lading that are checked in
' lsMMAN. The folder comes from the Profile table. The file is deleted first, then one HOU header
' line is written from the form fields and shipagent codes. For each checked B/L, lines H02
' through H10 follow, read from hman_bl_edi, hman_freight_det, customer and hman_cont_det. Every
' line goes through Wlog, using WriteLog while the file does not exist and AppendLog once it does.
' A blank goods description or marks stops the export and deletes the whole file, while any other
' exception only shows its message.
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports System.Data
Imports System.Data.SqlClient
Imports System.Math
Imports System.IO

Partial Public Class frmMMAN_ex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole export in one pass and shares the form-level SqlConn, ds, dt, dr, sPathEDI
    ''' and sXML fields. Records are written in this order: HOU once, then for each B/L row H02,
    ''' H03, H04, H05, H06, H07, one to three H08, one H09 per container, and one to three H10.
    ''' </summary>
    Private Sub btExpEDI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btExpEDI.Click
        ' When no list item is checked, nothing is written and HMAN.txt is left untouched.
        If lsMMAN.CheckedItems.Count <= 0 Then
            MsgBox("กรุณาเลือก Detail ในการ Export ข้อมูลด้วย")
            Return
        End If

        ' The header parts start empty. HPROCESS stays empty unless txProcess matches one of the
        ' two process names tested below.
        Dim HData, HVSL, HOPERATOR, HSHIPID, HCALLSIGN, HSPARE, HETA, HPROCESS As String
        HData = ""
        HVSL = "" : HOPERATOR = "" : HCALLSIGN = "" : HSPARE = "" : HETA = "" : HPROCESS = "" : HSHIPID = ""
        Try
            ' Reads the export folder from Profile. When several rows carry pathEDIFile, the last
            ' non-empty one wins. When none does, sPathEDI keeps whatever value it already held.
            SqlConn = Conn.OpenConnection("")
            Dim SelProfile As String = "select * from Profile "
            ds = Conn.SelectDataset(SelProfile, "Profile", SqlConn)
            dt = ds.Tables("Profile")
            For Each dr In dt.Rows
                If dr("pathEDIFile").ToString <> "" Then sPathEDI = dr("pathEDIFile").ToString
            Next
            Conn.CloseConnection(SqlConn)

            ' Creating a missing folder here keeps the first WriteLog below from failing on a
            ' nonexistent directory.
            If Directory.Exists(sPathEDI) = False Then
                MkDir(sPathEDI)
            End If

            Dim mFile As String
            ' The file name is joined without adding a separator, so HMAN.txt lands inside the
            ' folder only when pathEDIFile ends with one. Otherwise the name is glued onto the
            ' last folder name.
            mFile = sPathEDI & "HMAN.txt"
            ' Deleting the old file first makes the first record below go through WriteLog, so
            ' each run starts a fresh file instead of appending to an earlier export.
            If File.Exists(mFile) = True Then
                Kill(mFile)
            End If

            Dim WHERE_BL As String

            '------------- Head ------------------
            '=== Get Ship Operator ===
            SqlConn = Conn.OpenConnection(StrConn)
            ' The tax id is trimmed and its quotes are doubled because it is placed inside the SQL
            ' text. When no shipagent row matches, Rows(0) throws. The Catch then stops the
            ' export with an error message, after HMAN.txt has already been deleted.
            ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" & Replace(Trim(txShipId.Text), "'", "''") & "'", "ship", SqlConn)
            dt = ds.Tables("ship")
            Conn.CloseConnection(SqlConn)
            ' Only the first matching shipagent row is used. Its code is cut to 13 characters
            ' before padding, so a longer code cannot push the voyage and later header fields out
            ' of position.
            HSHIPID = gen.FullSpace(Mid(dt.Rows(0)("shipagent_code").ToString, 1, 13), 13)
            SqlConn = Conn.OpenConnection(StrConn)
            ' The operator combo text is matched against tax_id in the same way. No match makes
            ' Rows(0) throw, and the export then ends in the Catch.
            ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" & Replace(Trim(cbOperator.Text), "'", "''") & "'", "agent", SqlConn)
            dt = ds.Tables("agent")
            Conn.CloseConnection(SqlConn)
            HOPERATOR = gen.FullSpace(Mid(dt.Rows(0)("shipagent_code").ToString, 1, 13), 13)

            ' Voyage and call sign are cut to 10 and 7 characters before padding, so longer input
            ' is truncated rather than shifting the following header fields.
            HVSL = gen.FullSpace(Mid(txVoy.Text, 1, 10), 10)
            HCALLSIGN = gen.FullSpace(Mid(txCallsign.Text, 1, 7), 7)
            HSPARE = gen.FullSpace("", 4)
            ' The invariant culture keeps the yyyyMMdd digits in the Gregorian calendar whatever
            ' regional calendar the machine uses, so the same arrival date always gives the same
            ' eight digits.
            HETA = gen.FullSpace(dtpArrival.Value.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture), 8)
            ' Only "EXPORT" and "IMPORT" set HPROCESS; the comparison ignores case because
            ' both sides are upper-cased.
            If UCase(txProcess.Text) = "EXPORT" Then
                HPROCESS = "22"
            ElseIf UCase(txProcess.Text) = "IMPORT" Then
                HPROCESS = "23"
            End If

            ' The header is 60 characters: 3+13+10+13+7+4+8+2. It is 2 shorter when the process is
            ' neither export nor import, because HPROCESS is then empty.
            HData = "HOU" & HSHIPID & HVSL & HOPERATOR & HCALLSIGN & HSPARE & HETA & HPROCESS

            ' This exists-check repeats before every record: WriteLog creates the file for the
            ' first line, and AppendLog adds each later one.
            If File.Exists(mFile) = True Then
                Wlog.AppendLog(mFile, HData)
            Else
                Wlog.WriteLog(mFile, HData)
            End If

            ' cnt counts checked list items, not B/L rows written. An item with no hman_bl_edi row
            ' still adds one to the total shown at the end.
            Dim cnt As Integer = 0

            ' Every item is visited, but unchecked items only reset the locals below. Resetting
            ' them per item keeps values from one B/L out of the next.
            For i As Integer = 0 To (lsMMAN.Items.Count - 1)
                Dim Qrys, chkHead, LineData, B02, B03, sPlace, Pkgs_ As String
                Dim shipper_code, shipper_country, shipper_address, shipper_alldesc As String
                Dim consignee_code, consignee_country, consignee_address, consignee_alldesc As String
                Dim Notification_code, Notification_country, Notification_address, Notification_alldesc As String
                Dim goods_desc, mks, goods_desc2, mks2 As String
                Dim s_cargo_type, s_cargo_move, s_spare1, s_spare2, s_spare3, s_wt_unit, s_meas_unit, Pkgs_Unit As String
                Dim LN_GWT, LC_GWT, LN_MEAS, LC_MEAS As String
                Dim LSplit(), l_sum_freight(), l_basic_freight(), l_baf(), l_caf(), l_thc(), l_cy(), l_cfs() As String
                Dim LN_TOTAL_FREIGHT, LN_BASICFREIGHT, LN_BAF, LN_CAF, LN_THC, LN_CY, LN_CFS, LC_TOTAL_FREIGHT, LC_BASICFREIGHT, LC_BAF, LC_CAF, LC_THC, LC_CY, LC_CFS As String
                '--declare for Currency
                Dim cur_sum_freight, cur_basic_freight, cur_baf, cur_caf, cur_thc, cur_cy, cur_cfs As String
                '--------------------

                Qrys = "" : chkHead = "N" : WHERE_BL = "" : B02 = "" : LineData = "" : B03 = "" : sPlace = "" : Pkgs_ = ""
                ' Party address fields start as blank fields of their record widths (70 and 175),
                ' so a B/L without a customer match still produces fixed-width text.
                shipper_code = "" : shipper_country = "" : shipper_address = gen.FullSpace("", 70) : shipper_alldesc = gen.FullSpace("", 175)
                consignee_code = "" : consignee_country = "" : consignee_address = gen.FullSpace("", 70) : consignee_alldesc = gen.FullSpace("", 175)
                Notification_code = "" : Notification_country = "" : Notification_address = gen.FullSpace("", 70) : Notification_alldesc = gen.FullSpace("", 175)
                goods_desc = "" : mks = "" : goods_desc2 = "" : mks2 = ""
                s_cargo_type = "" : s_cargo_move = "" : s_spare1 = "" : s_spare2 = "" : s_spare3 = "" : s_wt_unit = "" : s_meas_unit = "" : Pkgs_Unit = ""
                LN_GWT = "" : LC_GWT = "" : LN_MEAS = "" : LC_MEAS = ""
                ' Freight amounts and currencies start blank. When hman_freight_det has no row for
                ' the B/L, the H03 line is still written, filled with spaces of the same widths.
                LN_TOTAL_FREIGHT = gen.FullSpace("", 10)
                LN_BASICFREIGHT = gen.FullSpace("", 10)
                LN_BAF = gen.FullSpace("", 10)
                LN_CAF = gen.FullSpace("", 10)
                LN_THC = gen.FullSpace("", 10)
                LN_CY = gen.FullSpace("", 10)
                LN_CFS = gen.FullSpace("", 10)
                LC_TOTAL_FREIGHT = gen.FullSpace("", 2)
                LC_BASICFREIGHT = gen.FullSpace("", 2)
                LC_BAF = gen.FullSpace("", 2)
                LC_CAF = gen.FullSpace("", 2)
                LC_THC = gen.FullSpace("", 2)
                LC_CY = gen.FullSpace("", 2)
                LC_CFS = gen.FullSpace("", 2)
                cur_sum_freight = gen.FullSpace("", 3)
                cur_basic_freight = gen.FullSpace("", 3)
                cur_baf = gen.FullSpace("", 3)
                cur_caf = gen.FullSpace("", 3)
                cur_thc = gen.FullSpace("", 3)
                cur_cy = gen.FullSpace("", 3)
                cur_cfs = gen.FullSpace("", 3)

                ' The B/L number comes from the second column, SubItems(1), of the checked list
                ' row.
                If lsMMAN.Items(i).Checked = True Then
                    ' The count rises before the B/L is looked up, so it includes items that later
                    ' produce no records.
                    cnt += 1
                    '------------ Where BL No
                    WHERE_BL = lsMMAN.Items(i).SubItems(1).Text

                    SqlConn = Conn.OpenConnection("")
                    ' Both filter values have their single quotes doubled because they are
                    ' concatenated straight into the SQL text.
                    Qrys = "Select * from hman_bl_edi where reference_no = '" & Replace(txRefno.Text, "'", "''") & "' and bl_no = '" & Replace(WHERE_BL, "'", "''") & "'"
                    ds = Conn.SelectDataset(Qrys, "SelBL", SqlConn)
                    dt = ds.Tables("SelBL")
                    Conn.CloseConnection(SqlConn)
                    ' Each hman_bl_edi row for the reference and B/L produces its own complete H02
                    ' to H10 block. Two rows for one B/L therefore give two blocks.
                    For Each dr In dt.Rows
                        ' B02 is the list's B/L number padded to 35 characters. The abort messages
                        ' further down show this padded form.
                        B02 = gen.FullSpace(WHERE_BL, 35)
                        sPlace = gen.FullSpace(dr("delivery_place").ToString, 5)

                        ' Weight is formatted with two decimals and split at the point. The whole
                        ' part goes into a 12-wide field through FullSpaceFront, and the fraction
                        ' goes through gen.FullZero into 3. When the formatted text has no point,
                        ' the fraction is written as 000.
                        LSplit = Split(gen.FormatNumber(dr("gwt").ToString, "2"), ".")
                        If UBound(LSplit) > 0 Then
                            LN_GWT = gen.FullSpaceFront(LSplit(0), 12)
                            LC_GWT = gen.FullZero(LSplit(1), 3)
                        Else
                            LN_GWT = gen.FullSpaceFront(LSplit(0), 12)
                            LC_GWT = "000"
                        End If

                        ' Measurement follows the same split, with a 9-wide whole part and a
                        ' 3-digit fraction, or 000 when there is no point.
                        LSplit = Split(gen.FormatNumber(dr("measurement").ToString, "2"), ".")
                        If UBound(LSplit) > 0 Then
                            LN_MEAS = gen.FullSpaceFront(LSplit(0), 9)
                            LC_MEAS = gen.FullZero(LSplit(1), 3)
                        Else
                            LN_MEAS = gen.FullSpaceFront(LSplit(0), 9)
                            LC_MEAS = "000"
                        End If

                        ' Cargo type and cargo movement are single-character fields, and the
                        ' weight and measurement units are 3 characters each.
                        s_cargo_type = gen.FullSpace(dr("cargo_type").ToString, 1)
                        s_cargo_move = gen.FullSpace(dr("cargo_movment").ToString, 1)
                        s_wt_unit = gen.FullSpace(dr("wt_unit").ToString, 3)
                        s_meas_unit = gen.FullSpace(dr("measurement_unit").ToString, 3)

                        ' When every part fills its width, H02 is 78 characters:
                        ' 3+35+12+3+3+9+3+3+5+1+1.
                        HData = "H02" & B02 & LN_GWT & LC_GWT & s_wt_unit & LN_MEAS & LC_MEAS & s_meas_unit & sPlace & s_cargo_type & s_cargo_move

                        If File.Exists(mFile) = True Then
                            Wlog.AppendLog(mFile, HData)
                        Else
                            Wlog.WriteLog(mFile, HData)
                        End If
                        ' ---------- BL Detail ---------------------
                        Dim ds2 As DataSet
                        Dim dt2 As DataTable

                        ds2 = New DataSet
                        dt2 = New DataTable
                        ' Freight charges are read for the same reference and B/L as the H02 row.
                        Qrys = "Select * from hman_freight_det where reference_no = '" & Replace(txRefno.Text, "'", "''") & "' and bl_no = '" & Replace(WHERE_BL, "'", "''") & "'"
                        ds2 = Conn.SelectDataset(Qrys, "SelF", SqlConn)
                        dt2 = ds2.Tables("SelF")

                        'ร ายการค่าใช้จ่ายทั้งหมด
                        If dt2.Rows.Count > 0 Then

                            ' Every freight row overwrites the same variables, so when there are
                            ' several rows only the last one reaches H03.
                            For Each drc2 As Object In dt2.Rows

                                'หาผลรวมยอดค่าใช้จ่ายทั้งหมด
                                l_sum_freight = Split(gen.FormatNumber(drc2("total_freight").ToString, "2"), ".")

                                If UBound(l_sum_freight) > 0 Then
                                    ' Each amount keeps characters 5 to 14 of its 14-wide form,
                                    ' which are its last 10. A whole part of 1234 keeps all four
                                    ' digits behind six leading positions, while a whole part
                                    ' longer than 10 characters loses its leading characters. The
                                    ' fraction goes into 2 digits, or 00 when the formatted text
                                    ' has no point.
                                    LN_TOTAL_FREIGHT = Mid(gen.FullSpaceFront(l_sum_freight(0), 14), 5, 10)
                                    LC_TOTAL_FREIGHT = gen.FullZero(l_sum_freight(1), 2)
                                Else
                                    LN_TOTAL_FREIGHT = Mid(gen.FullSpaceFront(l_sum_freight(0), 14), 5, 10)
                                    LC_TOTAL_FREIGHT = "00"
                                End If

                                'หาเฉพาะ Basic_Freight Base
                                l_basic_freight = Split(gen.FormatNumber(drc2("basic_freight").ToString, "2"), ".")

                                If UBound(l_basic_freight) > 0 Then
                                    LN_BASICFREIGHT = Mid(gen.FullSpaceFront(l_basic_freight(0), 14), 5, 10)
                                    LC_BASICFREIGHT = gen.FullZero(l_basic_freight(1), 2)
                                Else
                                    LN_BASICFREIGHT = Mid(gen.FullSpaceFront(l_basic_freight(0), 14), 5, 10)
                                    LC_BASICFREIGHT = "00"
                                End If

                                'หาเฉพาะ Baf
                                l_baf = Split(gen.FormatNumber(drc2("baf").ToString, "2"), ".")

                                If UBound(l_baf) > 0 Then
                                    LN_BAF = Mid(gen.FullSpaceFront(l_baf(0), 14), 5, 10)
                                    LC_BAF = gen.FullZero(l_baf(1), 2)
                                Else
                                    LN_BAF = Mid(gen.FullSpaceFront(l_baf(0), 14), 5, 10)
                                    LC_BAF = "00"
                                End If

                                'หาเฉพาะ CAF
                                l_caf = Split(gen.FormatNumber(drc2("caf").ToString, "2"), ".")

                                If UBound(l_caf) > 0 Then
                                    LN_CAF = Mid(gen.FullSpaceFront(l_caf(0), 14), 5, 10)
                                    LC_CAF = gen.FullZero(l_caf(1), 2)
                                Else
                                    LN_CAF = Mid(gen.FullSpaceFront(l_caf(0), 14), 5, 10)
                                    LC_CAF = "00"
                                End If


                                'หาเฉพาะ THC
                                l_thc = Split(gen.FormatNumber(drc2("thc_charge").ToString, "2"), ".")

                                If UBound(l_thc) > 0 Then
                                    LN_THC = Mid(gen.FullSpaceFront(l_thc(0), 14), 5, 10)
                                    LC_THC = gen.FullZero(l_thc(1), 2)
                                Else
                                    LN_THC = Mid(gen.FullSpace(l_thc(0), 14), 5, 10)
                                    LC_THC = "00"
                                End If

                                'หาเฉพาะ CY
                                l_cy = Split(gen.FormatNumber(drc2("cy_charge").ToString, "2"), ".")

                                If UBound(l_cy) > 0 Then
                                    LN_CY = Mid(gen.FullSpaceFront(l_cy(0), 14), 5, 10)
                                    LC_CY = gen.FullZero(l_cy(1), 2)
                                Else
                                    LN_CY = Mid(gen.FullSpaceFront(l_cy(0), 14), 5, 10)
                                    LC_CY = "00"
                                End If

                                'หาเฉพาะ CFS
                                l_cfs = Split(gen.FormatNumber(drc2("cfs_charge").ToString, "2"), ".")

                                If UBound(l_cfs) > 0 Then
                                    LN_CFS = Mid(gen.FullSpaceFront(l_cfs(0), 14), 5, 10)
                                    LC_CFS = gen.FullZero(l_cfs(1), 2)
                                Else
                                    LN_CFS = Mid(gen.FullSpaceFront(l_cfs(0), 14), 5, 10)
                                    LC_CFS = "00"
                                End If

                                ' Currency Used Here
                                'Curency_total_freight , basic_freight, baf, caf, thc_charge, cy_charge , cfs_charge

                                cur_sum_freight = gen.FullSpace(drc2("currency_total_freight").ToString, 3)
                                ' Each currency code is padded or cut to 3 characters. The codes
                                ' follow the same order as the amounts they belong to.
                                cur_basic_freight = gen.FullSpace(drc2("currency_basic_freight").ToString, 3)
                                cur_baf = gen.FullSpace(drc2("currency_baf").ToString, 3)
                                cur_caf = gen.FullSpace(drc2("currency_caf").ToString, 3)
                                cur_thc = gen.FullSpace(drc2("currency_thc").ToString, 3)
                                cur_cy = gen.FullSpace(drc2("currency_cy").ToString, 3)
                                cur_cfs = gen.FullSpace(drc2("currency_cfs").ToString, 3)

                            Next
                        End If

                        ' H03 holds seven groups of 10+2+3 characters (amount, cents, currency),
                        ' so a full line is 3+105 = 108 characters.
                        HData = "H03" & LN_TOTAL_FREIGHT & LC_TOTAL_FREIGHT & cur_sum_freight & LN_BASICFREIGHT & LC_BASICFREIGHT & cur_basic_freight & LN_BAF & LC_BAF & cur_baf
                        HData &= LN_CAF & LC_CAF & cur_caf & LN_THC & LC_THC & cur_thc & LN_CY & LC_CY & cur_cy & LN_CFS & LC_CFS & cur_cfs
                        If File.Exists(mFile) = True Then
                            Wlog.AppendLog(mFile, HData)
                        Else
                            Wlog.WriteLog(mFile, HData)
                        End If

                        ' ---------- End of BL Detail -------------

                        ' -----------HEAD 04 Shipper ------------------
                        Dim strCust, sShipAllDesc As String
                        strCust = ""
                        Dim ds3 As DataSet
                        Dim dt3 As DataTable
                        ds3 = New DataSet : dt3 = New DataTable : sShipAllDesc = ""

                        ' Quotes in the shipper code are doubled here because the code is placed
                        ' directly into the customer queries below.
                        shipper_code = Replace(dr("shipping_code").ToString, "'", "''")
                        ' A country taken from the B/L row is trimmed but not padded. One taken
                        ' from the customer table below is padded to 2 characters.
                        shipper_country = Trim(dr("shipper_country").ToString)
                        shipper_address = gen.FullSpace(Mid(Trim(dr("shipper_detail").ToString), 1, 70), 70)
                        sShipAllDesc = gen.FullSpace(Mid(Trim(dr("shipper_all_desc").ToString), 1, 175), 175)


                        ' When the B/L row has no shipper country, it is looked up in the customer
                        ' table by code. With no code as well, the country stays empty and H04
                        ' carries no country characters.
                        If shipper_country = "" Then

                            If shipper_code <> "" Then
                                SqlConn = Conn.OpenConnection("")
                                strCust = "Select * From customer Where cust_code = '" & shipper_code & "'"
                                ds3 = Conn.SelectDataset(strCust, "shipper", SqlConn)
                                dt3 = ds3.Tables("shipper")
                                For Each drc2 As Object In dt3.Rows
                                    ' When several customer rows share one code, the last row read
                                    ' wins.
                                    shipper_country = gen.FullSpace(Trim(drc2("cust_country").ToString), 2)
                                    shipper_alldesc = gen.FullSpace(Mid(Trim(drc2("cust_address").ToString), 1, 70), 70) & gen.FullSpace(Mid(Trim(drc2("district").ToString), 1, 35), 35) & gen.FullSpace(Mid(Trim(drc2("sub_province").ToString), 1, 35), 35) & gen.FullSpace(Mid(Trim(drc2("province").ToString), 1, 35), 35)
                                Next
                                Conn.CloseConnection(SqlConn)
                            Else
                                ' With neither a country nor a code, the description is the
                                ' 70-wide shipper_detail padded to 175.
                                shipper_alldesc = gen.FullSpace(Mid(shipper_address, 1, 175), 175)
                            End If

                        Else

                            ' A country already on the B/L row is kept as it is. The customer
                            ' lookup in this branch only rebuilds the 175-character address block.
                            If shipper_code <> "" Then
                                SqlConn = Conn.OpenConnection("")
                                strCust = "Select * From customer Where cust_code = '" & shipper_code & "'"
                                ds3 = Conn.SelectDataset(strCust, "shipper", SqlConn)
                                dt3 = ds3.Tables("shipper")
                                For Each drc2 As Object In dt3.Rows
                                    shipper_alldesc = gen.FullSpace(Mid(Trim(drc2("cust_address").ToString), 1, 70), 70) & gen.FullSpace(Mid(Trim(drc2("district").ToString), 1, 35), 35) & gen.FullSpace(Mid(Trim(drc2("sub_province").ToString), 1, 35), 35) & gen.FullSpace(Mid(Trim(drc2("province").ToString), 1, 35), 35)
                                Next
                                Conn.CloseConnection(SqlConn)
                            Else
                                ' With a country but no code, the block is 175 spaces laid out as
                                ' 70+35+35+35.
                                shipper_alldesc = gen.FullSpace("", 70) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace("", 35)
                            End If

                        End If

                        ' Keeps the trimmed shipper description minus its last two characters,
                        ' where the party picker puts the country. An empty or one-character
                        ' shipper_all_desc gives an empty text.
                        HData = "H04" & shipper_country & Mid(sShipAllDesc, 1, Math.Max(Len(Trim(sShipAllDesc)) - 2, 0))

                        If File.Exists(mFile) = True Then
                            Wlog.AppendLog(mFile, HData)
                        Else
                            Wlog.WriteLog(mFile, HData)
                        End If
                        '--- End of Shipper

                        '---------- Head 05 Consignee -------------
                        Dim [cstr] As String
                        [cstr] = ""

                        ' The consignee handling mirrors the shipper block: quotes are doubled for
                        ' the query, and the country comes from the B/L row or else from the
                        ' customer table.
                        consignee_code = Replace(dr("consignee_code").ToString, "'", "''")
                        consignee_country = Trim(dr("cnee_country").ToString)
                        consignee_address = gen.FullSpace(Mid(Trim(dr("cnee_detail").ToString), 1, 70), 70)
                        [cstr] = gen.FullSpace(Mid(Trim(dr("consignee_all_desc").ToString), 1, 175), 175)

                        ' An empty cnee_country triggers the customer lookup, which pads the found
                        ' country to 2 characters. With no code either, H05 carries no country.
                        If consignee_country = "" Then

                            If consignee_code <> "" Then
                                SqlConn = Conn.OpenConnection("")
                                strCust = "Select * From customer Where cust_code = '" & consignee_code & "'"
                                ds3 = Conn.SelectDataset(strCust, "cnee", SqlConn)
                                dt3 = ds3.Tables("cnee")
                                For Each drc2 As Object In dt3.Rows

                                    consignee_country = gen.FullSpace(Trim(drc2("cust_country").ToString), 2)
                                    consignee_alldesc = gen.FullSpace(Mid(Trim(drc2("cust_address").ToString), 1, 70), 70) & gen.FullSpace(Mid(Trim(drc2("district").ToString), 1, 35), 35) & gen.FullSpace(Mid(Trim(drc2("sub_province").ToString), 1, 35), 35) & gen.FullSpace(Mid(Trim(drc2("province").ToString), 1, 35), 35)

                                Next
                                Conn.CloseConnection(SqlConn)
                            Else
                                ' Without a code, the description falls back to the 70-wide
                                ' cnee_detail padded to 175.
                                consignee_alldesc = gen.FullSpace(Mid(consignee_address, 1, 175), 175)
                            End If

                        Else
                            If consignee_code <> "" Then
                                SqlConn = Conn.OpenConnection("")
                                strCust = "Select * From customer Where cust_code = '" & consignee_code & "'"
                                ds3 = Conn.SelectDataset(strCust, "cnee", SqlConn)
                                dt3 = ds3.Tables("cnee")
                                For Each drc2 As Object In dt3.Rows

                                    consignee_alldesc = gen.FullSpace(Mid(Trim(drc2("cust_address").ToString), 1, 70), 70) & gen.FullSpace(Mid(Trim(drc2("district").ToString), 1, 35), 35) & gen.FullSpace(Mid(Trim(drc2("sub_province").ToString), 1, 35), 35) & gen.FullSpace(Mid(Trim(drc2("province").ToString), 1, 35), 35)

                                Next
                                Conn.CloseConnection(SqlConn)
                            Else
                                consignee_alldesc = gen.FullSpace("", 70) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace("", 35)
                            End If


                        End If

                        ' Same rule as H04 for consignee_all_desc.
                        HData = "H05" & consignee_country & Mid([cstr], 1, Math.Max(Len(Trim([cstr])) - 2, 0))

                        If File.Exists(mFile) = True Then
                            Wlog.AppendLog(mFile, HData)
                        Else
                            Wlog.WriteLog(mFile, HData)
                        End If

                        '--- End of Consignee
                        '------------- Head 06 Notify --------------
                        Dim notii As String
                        notii = ""

                        ' The notify party follows the same pattern as shipper and consignee. Its
                        ' code has quotes doubled before being placed in the customer query.
                        Notification_code = Replace(dr("notify_code").ToString, "'", "''")
                        Notification_country = Trim(dr("notify_country").ToString)
                        Notification_address = gen.FullSpace(Mid(Trim(dr("notify_detail").ToString), 1, 70), 70)
                        notii = gen.FullSpace(Mid(Trim(dr("notify_all_desc").ToString), 1, 175), 175)

                        ' As for the other parties, an empty notify_country is filled from the
                        ' customer table only when a notify code exists.
                        If Notification_country = "" Then
                            If Notification_code <> "" Then
                                SqlConn = Conn.OpenConnection("")
                                strCust = "Select * From customer Where cust_code = '" & Notification_code & "'"
                                ds3 = Conn.SelectDataset(strCust, "noti", SqlConn)
                                dt3 = ds3.Tables("noti")
                                For Each drc2 As Object In dt3.Rows

                                    Notification_country = gen.FullSpace(Trim(drc2("cust_country").ToString), 2)
                                    Notification_alldesc = gen.FullSpace(Mid(Trim(drc2("cust_address").ToString), 1, 70), 70) & gen.FullSpace(Mid(Trim(drc2("district").ToString), 1, 35), 35) & gen.FullSpace(Mid(Trim(drc2("sub_province").ToString), 1, 35), 35) & gen.FullSpace(Mid(Trim(drc2("province").ToString), 1, 35), 35)

                                Next
                                Conn.CloseConnection(SqlConn)
                            Else
                                Notification_alldesc = gen.FullSpace(Mid(Notification_address, 1, 175), 175)
                            End If
                        Else
                            If Notification_code <> "" Then
                                SqlConn = Conn.OpenConnection("")
                                strCust = "Select * From customer Where cust_code = '" & Notification_code & "'"
                                ds3 = Conn.SelectDataset(strCust, "shipper", SqlConn)
                                dt3 = ds3.Tables("shipper")
                                For Each drc2 As Object In dt3.Rows
                                    Notification_alldesc = gen.FullSpace(Mid(Trim(drc2("cust_address").ToString), 1, 70), 70) & gen.FullSpace(Mid(Trim(drc2("district").ToString), 1, 35), 35) & gen.FullSpace(Mid(Trim(drc2("sub_province").ToString), 1, 35), 35) & gen.FullSpace(Mid(Trim(drc2("province").ToString), 1, 35), 35)

                                Next
                                Conn.CloseConnection(SqlConn)
                            Else
                                Notification_alldesc = gen.FullSpace("", 70) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace("", 35)
                            End If

                        End If

                        ' Same rule as H04 for notify_all_desc.
                        HData = "H06" & Notification_country & Mid(notii, 1, Math.Max(Len(Trim(notii)) - 2, 0))

                        If File.Exists(mFile) = True Then
                            Wlog.AppendLog(mFile, HData)
                        Else
                            Wlog.WriteLog(mFile, HData)
                        End If

                        '------------- End of Notify

                        '------------ HEAD 07 No of Pkgs. ---------------
                        Pkgs_ = gen.FullSpaceFront(gen.FormatNumber(dr("no_of_pkg").ToString, "2"), 7)
                        ' H07 holds the package count, formatted with two decimals in a 7-wide
                        ' field, followed by a 3-character unit.
                        Pkgs_Unit = gen.FullSpace(Trim(dr("pkg_unit").ToString), 3)
                        HData = "H07" & Pkgs_ & Pkgs_Unit

                        If File.Exists(mFile) = True Then
                            Wlog.AppendLog(mFile, HData)
                        Else
                            Wlog.WriteLog(mFile, HData)
                        End If

                        ' A blank goods description stops the whole export. The message names the
                        ' padded B/L, HMAN.txt is deleted together with every record already
                        ' written for earlier B/Ls, and no completion message appears.
                        If (Trim(dr("goods_desc").ToString) = "") Then
                            MsgBox("BL : " & B02 & " Goods Description ไม่บันทึกค่า กรุณาแก้ไข")
                            Kill(mFile)
                            Return
                        End If

                        Dim descCargo As String
                        ' CR/LF pairs and then any lone CR or LF are removed, so the description
                        ' cannot break a fixed-width record across lines in the file.
                        goods_desc = Replace(Trim(dr("goods_desc").ToString), vbNewLine, "")
                        goods_desc = Replace(goods_desc, Chr(13), "")
                        goods_desc = Replace(goods_desc, Chr(10), "")

                        descCargo = ""
                        ' The description is cut into H08 lines of 280 characters, at most three.
                        ' For example, 600 characters give lines for characters 1 to 280 and 281
                        ' to 560, plus a third line with 561 to 600 padded with spaces. Anything
                        ' past 840 characters is not written.
                        descCargo = gen.FullSpace(Mid(goods_desc, 1, 280), 280)
                        '-------------- Head 08 Good ------------
                        'Cargo Desc
                        HData = "H08" & descCargo
                        If File.Exists(mFile) = True Then
                            Wlog.AppendLog(mFile, HData)
                        Else
                            Wlog.WriteLog(mFile, HData)
                        End If
                        ' A second H08 line is written only when more than 280 characters remain
                        ' after the line breaks are stripped.
                        If Len(goods_desc) > 280 Then
                            descCargo = gen.FullSpace(Mid(goods_desc, 281, 280), 280)
                            HData = "H08" & descCargo
                            If File.Exists(mFile) = True Then
                                Wlog.AppendLog(mFile, HData)
                            Else
                                Wlog.WriteLog(mFile, HData)
                            End If
                        End If
                        ' A third H08 line is written only above 560 characters, and it is the
                        ' last one.
                        If Len(goods_desc) > 560 Then
                            descCargo = gen.FullSpace(Mid(goods_desc, 561, 280), 280)
                            HData = "H08" & descCargo
                            If File.Exists(mFile) = True Then
                                Wlog.AppendLog(mFile, HData)
                            Else
                                Wlog.WriteLog(mFile, HData)
                            End If
                        End If
                        '------- End of head 08

                        ' ------------ Head 09 Cont. -----------------
                        Dim Container_No, UN_no, IMO_class As String
                        Dim ds6 As DataSet
                        Dim dt6 As DataTable
                        ds6 = New DataSet : dt6 = New DataTable

                        'Get Data Container

                        Dim nRow As Integer

                        ' One H09 line is written per container row. A B/L with no rows in
                        ' hman_cont_det gets no H09 line.
                        Qrys = "Select * from hman_cont_det where reference_no = '" & Replace(txRefno.Text, "'", "''") & "' and bl_no = '" & Replace(WHERE_BL, "'", "''") & "'"
                        ds6 = Conn.SelectDataset(Qrys, "Selcont", SqlConn)
                        dt6 = ds6.Tables("Selcont")
                        ' Blank defaults are set here, but each container row overwrites all three
                        ' fields before its line is written.
                        Container_No = gen.FullSpace("", 12) : UN_no = gen.FullSpace("", 3) : IMO_class = gen.FullSpace("", 4)
                        nRow = 0

                        nRow = dt6.Rows.Count

                        For Each drc2 As Object In dt6.Rows

                            ' The container number is cut to 12 characters. The next two fields
                            ' are padded to 3 and 4 characters, in the order they are written to
                            ' H09.
                            Container_No = gen.FullSpace(Mid(Trim(drc2("container_no").ToString), 1, 12), 12)
                            IMO_class = gen.FullSpace(Mid(drc2("imo_class").ToString, 1, 3), 3)
                            UN_no = gen.FullSpace(drc2("un_no").ToString, 4)
                            HData = "H09" & Container_No & IMO_class & UN_no
                            If File.Exists(mFile) = True Then
                                Wlog.AppendLog(mFile, HData)
                            Else
                                Wlog.WriteLog(mFile, HData)
                            End If
                        Next

                        '------------- Head -------------
                        If (Trim(dr("marks_no").ToString) = "") Then
                            ' Blank marks stop the export the same way as a blank goods
                            ' description. The H02 to H09 lines already written for this B/L are
                            ' deleted along with the rest of the file.
                            MsgBox("BL : " & B02 & " Mark No. ไม่บันทึกค่า กรุณาแก้ไข")
                            Kill(mFile)
                            Return
                        End If

                        '------- Head 10 Marks ----------
                        Dim Mark_Detail As String
                        ' Line breaks are stripped from the marks just as from the goods
                        ' description, so each H10 record stays on one line.
                        mks = Replace(Trim(dr("marks_no").ToString), vbNewLine, "")
                        mks = Replace(mks, Chr(13), "")
                        mks = Replace(mks, Chr(10), "")

                        Mark_Detail = ""
                        ' Marks are written as up to three H10 lines of 210 characters. For
                        ' example, 300 characters give a full first line and a second line holding
                        ' the remaining 90, padded.
                        Mark_Detail = gen.FullSpace(Mid(mks, 1, 210), 210)
                        '-------- Mark line 1 ----------

                        HData = "H10" & Mark_Detail
                        If File.Exists(mFile) = True Then
                            Wlog.AppendLog(mFile, HData)
                        Else
                            Wlog.WriteLog(mFile, HData)
                        End If


                        ' This threshold tests the trimmed length, so trailing spaces left after
                        ' the line breaks are removed do not, by themselves, add another H10 line.
                        If Len(Trim(mks)) > 210 Then

                            Mark_Detail = gen.FullSpace(Mid(mks, 211, 210), 210)
                            '   '-------- Mark line 2 ----------

                            HData = "H10" & Mark_Detail
                            If File.Exists(mFile) = True Then
                                Wlog.AppendLog(mFile, HData)
                            Else
                                Wlog.WriteLog(mFile, HData)
                            End If
                        End If

                        ' A third H10 line covers characters 421 to 630. Marks beyond 630
                        ' characters are not written.
                        If Len(Trim(mks)) > 420 Then

                            Mark_Detail = gen.FullSpace(Mid(mks, 421, 210), 210)
                            '   '-------- Mark line 3 ----------

                            HData = "H10" & Mark_Detail
                            If File.Exists(mFile) = True Then
                                Wlog.AppendLog(mFile, HData)
                            Else
                                Wlog.WriteLog(mFile, HData)
                            End If
                        End If
                        '------------- End of head 10


                    Next

                End If

            Next

            ' The two completion messages appear only when sXML is false. The count shown is cnt,
            ' which counts checked items.
            If Not sXML Then
                MsgBox("Export File Complete : " & cnt.ToString & " B/L(s)")
                MsgBox("Export File To : " & mFile & " Already")
            End If

        Catch ex As Exception
            ' Any other failure, such as a missing shipagent row or a database error, only shows
            ' its message. Lines already written stay in HMAN.txt, unlike the blank description
            ' and marks cases, which delete the file.
            MsgBox("Export File Error : " & ex.Message)
        End Try

    End Sub

    '------------- End of EDI

End Class
