' Reads a fixed-width text file of records tagged by their first three characters and builds three
' DataTables that are bound to the form's grids: header rows from HOU records, one detail row per
' H02 bill, and one row per H09 record tied to the bill before it. Records are handled strictly in
' file order: an H02 opens a new detail row, the H04 to H08 and H10 records that follow fill in
' its columns, and the row is added to its table only when the next H02 arrives or the file ends.
' Each HOU record's ship agent code, agent code and call sign are checked against master tables in
' the database; a failed lookup shows a message and leaves those header fields blank rather than
' stopping the import. A first line that is not a HOU record makes the method call emtryGrid and
' return before any grid is bound.
Imports ZenneLin.modGParam
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text
Imports System.Windows.Forms.Application
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frmImportData
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Parses the file at path into header, bill and H09 tables and binds them to dghead, dgdetail
    ''' and dgsdetail. Field positions are 1-based Mid offsets into each line. A line shorter than a
    ''' field yields a shorter or empty string rather than an error, so short records leave blanks
    ''' instead of failing.
    ''' </summary>
    Private Sub ImportMMAN_edi(ByVal path As String)
        ' Code page 874 (Windows Thai) is needed for Thai names and addresses to decode correctly.
        ' CRLF and LF are turned into CR and lines are split on CR at 53, so CR, CRLF and LF
        ' line breaks are all accepted.
        Dim sFileContent As String = My.Computer.FileSystem.ReadAllText(path, System.Text.Encoding.GetEncoding(874)).Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)
        ' dra is the bill row currently being filled and stays open across records until the next
        ' H02 or the end of the file. dra1 is reused, first for the header row of a HOU record and
        ' then for each H09 row.
        Dim dra, dra1 As DataRow
        Dim from_h01, str_bl_h02, str_bl_h02_pre, qty_dop, user_id, tax_no, row0col43 As String
        Dim dt_detail, dt1, dt2 As DataTable
        Dim str_rec_h02 As String
        Dim gross_weight_h02, weight_unit_h02, measure_h02, measure_unit_h02, port_h02, cargo_type_h02, cargo_move_h02 As String
        Dim qty_h07 As String
        Dim no_code, im_callsign As String
        Dim sm_no_h09, imo_class, un_no, sm_mode_h09 As String
        Dim str_postdate, flight_in_num, process_ind As String
        Dim shipagent_code, voyage As String
        Dim detail_h04, detail_h05, detail_h06, detail_h08, detail_h10 As String
        Dim name_h04, name_h05, name_h06 As String
        Dim address_h04, address_h05, address_h06 As String
        Dim Code_h04, Code_h05, Code_h06, Code_h07 As String
        Dim BL_No As String
        Dim str_rec, str_rec_type_pre As String
        Dim mawb_h01 As String
        Dim str_call, str_tr_flight_in, callsign_new, str_rec_h09_1 As String
        Dim i_Row_Data, count_mawb, line_no As Integer
        Dim import_date, h01_month, h01_year As String
        Dim txt_bl08, txt_bl10 As String
        Dim ex As Exception

        ' Split on CR gives one element per line. Text after the final line break becomes an empty
        ' last element.
        Dim sFileLines() As String = sFileContent.Split(vbCr)

        row0col43 = ""
        str_tr_flight_in = ""
        str_rec_h09_1 = ""
        str_rec_h02 = ""
        str_call = ""
        callsign_new = ""
        user_id = ""
        tax_no = ""

        ' The first row returned by this query supplies the user id written into every header row.
        ' If no profile row has flag '1', the Rows(0) access below throws before any line is
        ' parsed.
        SqlConn = Conn.OpenConnection(StrConn)
        ds = Conn.SelectDataset("Select * from profile Where flag = '1'", "profile", SqlConn)
        Conn.CloseConnection(SqlConn)
        dt = ds.Tables("profile")
        user_id = dt.Rows(0)("xml_user_id").ToString

        tax_no = dt.Rows(0)("company_tax_no").ToString

        ' Header table with 13 text columns, one row per HOU record. Column order is positional:
        ' col1 voyage, col2 call sign, col4 process indicator, col5 to col8 tax id and branch for
        ' the ship agent and the agent, col9 import date, col10 user id, col12 and col13 the raw
        ' ship agent and agent codes.
        dt1 = New DataTable("HMMAN")

        dt1.Columns.Add("col1", GetType(String))
        dt1.Columns.Add("col2", GetType(String))
        dt1.Columns.Add("col3", GetType(String))
        dt1.Columns.Add("col4", GetType(String))
        dt1.Columns.Add("col5", GetType(String))
        dt1.Columns.Add("col6", GetType(String))
        dt1.Columns.Add("col7", GetType(String))
        dt1.Columns.Add("col8", GetType(String))
        dt1.Columns.Add("col9", GetType(String))
        dt1.Columns.Add("col10", GetType(String))
        dt1.Columns.Add("col11", GetType(String))
        dt1.Columns.Add("col12", GetType(String))
        dt1.Columns.Add("col13", GetType(String))

        ' Bill detail table with 73 text columns addressed by 0-based index. For example, dra(0)
        ' is col1, the BL number, and dra(72) is col73. Each H02 and the records after it fill a
        ' subset of these columns. Columns no record writes stay DBNull.
        dt_detail = New DataTable("DMMAN")
        dt_detail.Columns.Add("col1", GetType(String))
        dt_detail.Columns.Add("col2", GetType(String))
        dt_detail.Columns.Add("col3", GetType(String))
        dt_detail.Columns.Add("col4", GetType(String))
        dt_detail.Columns.Add("col5", GetType(String))
        dt_detail.Columns.Add("col6", GetType(String))
        dt_detail.Columns.Add("col7", GetType(String))
        dt_detail.Columns.Add("col8", GetType(String))
        dt_detail.Columns.Add("col9", GetType(String))
        dt_detail.Columns.Add("col10", GetType(String))
        dt_detail.Columns.Add("col11", GetType(String))
        dt_detail.Columns.Add("col12", GetType(String))
        dt_detail.Columns.Add("col13", GetType(String))
        dt_detail.Columns.Add("col14", GetType(String))
        dt_detail.Columns.Add("col15", GetType(String))
        dt_detail.Columns.Add("col16", GetType(String))
        dt_detail.Columns.Add("col17", GetType(String))
        dt_detail.Columns.Add("col18", GetType(String))
        dt_detail.Columns.Add("col19", GetType(String))
        dt_detail.Columns.Add("col20", GetType(String))
        dt_detail.Columns.Add("col21", GetType(String))
        dt_detail.Columns.Add("col22", GetType(String))
        dt_detail.Columns.Add("col23", GetType(String))
        dt_detail.Columns.Add("col24", GetType(String))
        dt_detail.Columns.Add("col25", GetType(String))
        dt_detail.Columns.Add("col26", GetType(String))
        dt_detail.Columns.Add("col27", GetType(String))
        dt_detail.Columns.Add("col28", GetType(String))
        dt_detail.Columns.Add("col29", GetType(String))
        dt_detail.Columns.Add("col30", GetType(String))
        dt_detail.Columns.Add("col31", GetType(String))
        dt_detail.Columns.Add("col32", GetType(String))
        dt_detail.Columns.Add("col33", GetType(String))
        dt_detail.Columns.Add("col34", GetType(String))
        dt_detail.Columns.Add("col35", GetType(String))
        dt_detail.Columns.Add("col36", GetType(String))
        dt_detail.Columns.Add("col37", GetType(String))
        dt_detail.Columns.Add("col38", GetType(String))
        dt_detail.Columns.Add("col39", GetType(String))
        dt_detail.Columns.Add("col40", GetType(String))
        dt_detail.Columns.Add("col41", GetType(String))
        dt_detail.Columns.Add("col42", GetType(String))
        dt_detail.Columns.Add("col43", GetType(String))
        dt_detail.Columns.Add("col44", GetType(String))
        dt_detail.Columns.Add("col45", GetType(String))
        dt_detail.Columns.Add("col46", GetType(String))
        dt_detail.Columns.Add("col47", GetType(String))
        dt_detail.Columns.Add("col48", GetType(String))
        dt_detail.Columns.Add("col49", GetType(String))
        dt_detail.Columns.Add("col50", GetType(String))
        dt_detail.Columns.Add("col51", GetType(String))
        dt_detail.Columns.Add("col52", GetType(String))
        dt_detail.Columns.Add("col53", GetType(String))
        dt_detail.Columns.Add("col54", GetType(String))
        dt_detail.Columns.Add("col55", GetType(String))
        dt_detail.Columns.Add("col56", GetType(String))
        dt_detail.Columns.Add("col57", GetType(String))
        dt_detail.Columns.Add("col58", GetType(String))
        dt_detail.Columns.Add("col59", GetType(String))
        dt_detail.Columns.Add("col60", GetType(String))
        dt_detail.Columns.Add("col61", GetType(String))
        dt_detail.Columns.Add("col62", GetType(String))
        dt_detail.Columns.Add("col63", GetType(String))
        dt_detail.Columns.Add("col64", GetType(String))
        dt_detail.Columns.Add("col65", GetType(String))
        dt_detail.Columns.Add("col66", GetType(String))
        dt_detail.Columns.Add("col67", GetType(String))
        dt_detail.Columns.Add("col68", GetType(String))
        dt_detail.Columns.Add("col69", GetType(String))
        dt_detail.Columns.Add("col70", GetType(String))
        dt_detail.Columns.Add("col71", GetType(String))
        dt_detail.Columns.Add("col72", GetType(String))
        dt_detail.Columns.Add("col73", GetType(String))

        ' H09 table with 9 text columns. Each row carries the untrimmed bill number of the latest
        ' H02 in col8 and its sequence within that bill in col9, which links it back to a detail
        ' row.
        dt2 = New DataTable("SMMAN")
        dt2.Columns.Add("col1", GetType(String))
        dt2.Columns.Add("col2", GetType(String))
        dt2.Columns.Add("col3", GetType(String))
        dt2.Columns.Add("col4", GetType(String))
        dt2.Columns.Add("col5", GetType(String))
        dt2.Columns.Add("col6", GetType(String))
        dt2.Columns.Add("col7", GetType(String))
        dt2.Columns.Add("col8", GetType(String))
        dt2.Columns.Add("col9", GetType(String))
        str_bl_h02 = ""
        str_bl_h02_pre = ""
        h01_month = ""
        h01_year = ""
        qty_dop = ""
        from_h01 = ""
        ' line_no counts H09 records and restarts at zero on every H01 and H02. The first H09
        ' after a bill is numbered 1.
        line_no = 0
        str_rec_type_pre = ""
        i_Row_Data = 0
        count_mawb = 0

        For Each sFileLine As String In sFileLines
            i_Row_Data += 1
            ' Parsing stops at the first blank line. A trailing line break leaves an empty last
            ' element, which ends the loop here. If a blank line appears earlier, the records
            ' after it are skipped.
            If Trim(sFileLine) = "" Then Exit For
            ' The record tag is the first three characters. A tag that matches no Case below is
            ' skipped silently.
            str_rec = Mid(sFileLine, 1, 3)
            ' Only the first line is checked. A file that starts with HOU is accepted even if
            ' later records are malformed.
            If i_Row_Data = 1 And Not str_rec = "HOU" Then
                MsgBox("Import File Not Match in Layout !!!")
                emtryGrid()
                Return
            End If
            ' A bill's row is added when the next H02 starts, whatever records came between.
            ' The final bill is added after the loop instead.
            If str_rec = "H02" AndAlso dra IsNot Nothing Then dt_detail.Rows.Add(dra)

            ' This is set for every record type.
            str_rec_type_pre = str_rec
            ' Several tags share state. HOU sets header values, H02 resets per-bill accumulators,
            ' and H09 reads str_bl_h02 left by the latest H02.
            Select Case str_rec

                ' Each HOU line adds its own header row, so a file with two HOU records gives two
                ' header rows.
                Case "HOU"
                    no_code = ""
                    ' HOU layout: 4-16 ship-agent code (left untrimmed), 17-26 voyage, 27-39
                    ' agent code, 40-46 call sign, 51-58 date as yyyyMMdd, 59-60 process_ind.
                    shipagent_code = Mid(sFileLine, 4, 13)
                    voyage = Trim(Mid(sFileLine, 17, 10))
                    no_code = Mid(sFileLine, 27, 13)
                    im_callsign = Trim(Mid(sFileLine, 40, 7))
                    flight_in_num = Mid(sFileLine, 47, 4)
                    str_postdate = Mid(sFileLine, 51, 8)
                    ' Rearranges the yyyyMMdd field into yyyy-MM-dd followed by a midnight time,
                    ' the text placed in header col9. Digits are not validated, so a blank field
                    ' gives "-- 00:00:00".
                    import_date = Mid(str_postdate, 1, 4) & "-" & Mid(str_postdate, 5, 2) & "-" & Mid(str_postdate, 7, 2) & " 00:00:00"
                    process_ind = Mid(sFileLine, 59, 2)

                    dra1 = dt1.NewRow
                    dra1(0) = voyage

                    ' The call sign is kept only if the callsign master has a match. Single quotes
                    ' are doubled before the value is embedded in the SQL text. This query uses
                    ' SqlConn as it stands after the profile query, and the connection is closed
                    ' right after.
                    If Conn.SelectData("Select * from callsign Where callsign = '" & Replace(im_callsign, "'", "''") & "'", "callsign", SqlConn) > 0 Then
                        dra1(1) = im_callsign
                    Else
                        MsgBox("Callsign = " & im_callsign & " ไม่มีอยู่ใน Master Callsign")
                        dra1(1) = ""
                    End If
                    Conn.CloseConnection(SqlConn)

                    dra1(2) = ""
                    dra1(3) = process_ind

                    SqlConn = Conn.OpenConnection(StrConn)
                    ' The 13-character ship agent code is looked up untrimmed, so trailing spaces
                    ' in the file are part of the compared value. ds and dt are reused, so this
                    ' result replaces the profile data.
                    ds = Conn.SelectDataset("Select * from shipagent Where shipagent_code = '" & Replace(shipagent_code, "'", "''") & "'", "ship", SqlConn)
                    dt = ds.Tables("ship")
                    If dt.Rows.Count > 0 Then
                        ' An empty tax_id is handled the same as a missing agent for the row: both
                        ' tax id and branch are left blank, but with a different message.
                        If dt.Rows(0)("tax_id").ToString = "" Then
                            MsgBox("Shipagent Code = " & shipagent_code & " ไม่มี Tax Id กรุณาบันทึกใน Master shipagent")
                            dra1(4) = ""
                            dra1(5) = ""
                        Else
                            dra1(4) = dt.Rows(0)("tax_id").ToString
                            dra1(5) = dt.Rows(0)("shipagent_branch").ToString
                        End If
                    Else
                        MsgBox("Shipagent Code = " & shipagent_code & " ไม่มีใน Master shipagent กรุณาเพิ่มข้อมูล")
                        dra1(4) = ""
                        dra1(5) = ""
                    End If

                    Conn.CloseConnection(SqlConn)

                    SqlConn = Conn.OpenConnection(StrConn)
                    ' The agent code from positions 27 to 39 is looked up in the same shipagent
                    ' table as the ship agent. Its tax id and branch go to header col7 and col8.
                    ds = Conn.SelectDataset("Select * from shipagent Where shipagent_code = '" & Replace(no_code, "'", "''") & "'", "agent", SqlConn)
                    dt = ds.Tables("agent")
                    If dt.Rows.Count > 0 Then
                        If dt.Rows(0)("tax_id").ToString = "" Then
                            MsgBox("Agent Code = " & no_code & " ไม่มี Tax Id กรุณาบันทึกใน Master shipagent")
                            dra1(6) = ""
                            dra1(7) = ""
                        Else
                            dra1(6) = dt.Rows(0)("tax_id").ToString
                            dra1(7) = dt.Rows(0)("shipagent_branch").ToString
                        End If
                    Else
                        MsgBox("Agent Code = " & no_code & " ไม่มีใน Master shipagent กรุณาเพิ่มข้อมูล")
                        dra1(6) = ""
                        dra1(7) = ""
                    End If
                    Conn.CloseConnection(SqlConn)

                    ' col10 gets the profile user id read before the loop, so every header row in
                    ' one import carries the same user.
                    dra1(8) = import_date
                    dra1(9) = user_id
                    dra1(10) = ""
                    dra1(11) = shipagent_code
                    dra1(12) = no_code

                    dt1.Rows.Add(dra1)

                ' Every tag in this group except H01 writes into dra. These records therefore
                ' depend on an H02 having already opened a row earlier in the file.
                Case "H01", "H02", "H04", "H05", "H06", "H07", "H08", "H10"
                    Select Case str_rec
                        Case "H01"
                            ' H01 only records its value and restarts H09 numbering. It adds no
                            ' row of its own.
                            mawb_h01 = Mid(sFileLine, 4, 35)
                            line_no = 0

                        ' count_mawb counts H02 records and is shown in lbDet after the loop.
                        ' Resetting detail_h08 and detail_h10 here keeps free text from one bill
                        ' out of the next.
                        Case "H02"
                            count_mawb += 1
                            dra = dt_detail.NewRow
                            line_no = 0
                            detail_h08 = ""
                            detail_h10 = ""
                            BL_No = Trim(Mid(sFileLine, 4, 35))
                            str_bl_h02 = Mid(sFileLine, 4, 35)
                            ' Builds an integer.fraction string from two fixed fields before
                            ' formatting. For example, "000000001234" at 39-50 and "500" at 51-53
                            ' give "000000001234.500".
                            gross_weight_h02 = gen.FormatNumber(Mid(sFileLine, 39, 12) & "." & Mid(sFileLine, 51, 3), "1")
                            weight_unit_h02 = Mid(sFileLine, 54, 3)
                            ' The measurement uses a 9-character integer part and a 3-character
                            ' fraction, joined the same way as the weight.
                            measure_h02 = gen.FormatNumber(Mid(sFileLine, 57, 9) & "." & Mid(sFileLine, 66, 3), "1")
                            measure_unit_h02 = Mid(sFileLine, 69, 3)
                            port_h02 = Mid(sFileLine, 72, 5)
                            cargo_type_h02 = Mid(sFileLine, 77, 1)
                            cargo_move_h02 = Mid(sFileLine, 78, 1)
                            ' A blank or X cargo movement becomes O.
                            If Trim(cargo_move_h02) = "" Or UCase(Trim(cargo_move_h02)) = "X" Then cargo_move_h02 = "O"
                            dra(0) = BL_No
                            dra(1) = gross_weight_h02
                            dra(2) = weight_unit_h02
                            dra(3) = measure_h02
                            dra(4) = measure_unit_h02
                            dra(9) = port_h02
                            ' The cargo type goes to col52 and the movement to col51. These
                            ' indexes are written out of order on purpose and must stay matched to
                            ' the grid's column positions.
                            dra(51) = cargo_type_h02
                            dra(50) = cargo_move_h02
                            ' Party fields are blanked up front, so a bill with no H04 still has
                            ' empty strings rather than DBNull in these columns.
                            dra(11) = ""
                            dra(12) = ""
                            dra(13) = ""
                            dra(14) = ""
                            dra(15) = ""
                            dra(16) = ""
                            dra(17) = ""
                            dra(18) = ""
                            dra(19) = ""
                            dra(69) = ""
                            dra(38) = ""
                            dra(39) = ""
                            dra(40) = ""
                            dra(41) = ""
                            dra(42) = ""
                            dra(43) = ""
                            dra(44) = ""
                            dra(45) = ""
                            dra(46) = ""
                            dra(72) = ""

                        Case "H04"
                            ' The line is trimmed and passed through gen.FullSpace with length 216
                            ' before slicing. Code, name and address are then read at fixed
                            ' positions 4-5, 6-75 and 76-215.
                            sFileLine = gen.FullSpace(Trim(sFileLine), 216)
                            Code_h04 = Mid(sFileLine, 4, 2)
                            name_h04 = ""
                            name_h04 = Mid(sFileLine, 6, 70)
                            address_h04 = ""
                            address_h04 = Mid(sFileLine, 76, 140)
                            ' Quotes are doubled in the address but not in the H04 name, so
                            ' dra(11) keeps single quotes while the address-derived columns have
                            ' them doubled.
                            address_h04 = Replace(address_h04, "'", "''")
                            detail_h04 = Trim(name_h04 & address_h04 & " " & Code_h04)
                            dra(11) = name_h04.Replace("N/A", "")
                            dra(12) = ""
                            dra(13) = ""
                            ' Only the first 35 characters of the address go to col15. The whole
                            ' address is kept only in the combined text of col70.
                            dra(14) = Trim(Mid(address_h04, 1, 35).Replace("N/A", ""))
                            dra(15) = ""
                            dra(16) = ""
                            dra(17) = ""
                            dra(18) = ""
                            dra(19) = Code_h04
                            ' col70 joins name, trimmed address and code with spaces after
                            ' removing "N/A". The name part is not trimmed, so its padding to 70
                            ' characters stays in the combined text.
                            dra(69) = name_h04.Replace("N/A", "") & " " & Trim(address_h04).Replace("N/A", "") & " " & Code_h04
                            dra(38) = ""
                            dra(39) = ""
                            dra(40) = ""
                            dra(41) = ""
                            dra(42) = ""
                            dra(43) = ""
                            dra(44) = ""
                            dra(45) = ""
                            dra(46) = ""
                            dra(72) = ""

                        Case "H05"
                            sFileLine = gen.FullSpace(Trim(sFileLine), 216)
                            Code_h05 = Mid(sFileLine, 4, 2)
                            address_h05 = ""
                            name_h05 = ""
                            name_h05 = Mid(sFileLine, 6, 70)
                            ' Unlike H04, the H05 name has its quotes doubled and keeps any "N/A",
                            ' because "N/A" is stripped from it only for detail_h05, not for
                            ' dra(20).
                            name_h05 = Replace(name_h05, "'", "''")
                            address_h05 = Mid(sFileLine, 76, 140).Replace("N/A", "")
                            address_h05 = Replace(address_h05, "'", "''")
                            detail_h05 = Trim(name_h05.Replace("N/A", "") & address_h05 & " " & Code_h05)
                            dra(20) = name_h05
                            dra(21) = ""
                            dra(22) = ""
                            ' The H05 address is split into three slices of 70, 35 and 35
                            ' characters for col24 to col26. Quote doubling above can lengthen the
                            ' text, which shifts characters across these slice boundaries.
                            dra(23) = Trim(Mid(address_h05, 1, 70).Replace("N/A", ""))
                            dra(24) = Trim(Mid(address_h05, 71, 35).Replace("N/A", ""))
                            dra(25) = Trim(Mid(address_h05, 106, 35).Replace("N/A", ""))
                            dra(26) = ""
                            dra(27) = ""
                            dra(28) = Code_h05
                            dra(70) = name_h05 & " " & Trim(address_h05) & " " & Code_h05

                        Case "H06"
                            sFileLine = gen.FullSpace(Trim(sFileLine), 216)
                            ' H06 trims its code, whereas H04 and H05 keep the raw 2-character
                            ' code.
                            Code_h06 = Trim(Mid(sFileLine, 4, 2))
                            address_h06 = ""
                            name_h06 = ""
                            name_h06 = Mid(sFileLine, 6, 70)
                            name_h06 = Replace(name_h06, "'", "''")
                            address_h06 = Mid(sFileLine, 76, 140).Replace("N/A", "")
                            address_h06 = Replace(address_h06, "'", "''")
                            detail_h06 = Trim(name_h06.Replace("N/A", "") & " " & address_h06 & " " & Code_h06)
                            dra(29) = name_h06
                            dra(30) = ""
                            dra(31) = ""
                            dra(32) = ""
                            dra(33) = ""
                            dra(34) = ""
                            dra(35) = ""
                            dra(36) = ""
                            dra(37) = Code_h06
                            ' col72 takes detail_h06 with "N/A" removed again, which also clears
                            ' any "N/A" still in the name.
                            dra(71) = detail_h06.Replace("N/A", "")

                        Case "H07"
                            ' Quantity is a 7-character field formatted through gen.FormatNumber
                            ' with "3". The 3-character package code that follows is trimmed into
                            ' col7.
                            qty_h07 = gen.FormatNumber(Mid(sFileLine, 4, 7), "3")
                            Code_h07 = Mid(sFileLine, 11, 3)
                            dra(5) = qty_h07
                            dra(6) = Trim(Code_h07)

                        Case "H08"
                            txt_bl08 = ""
                            ' Up to 280 characters from position 4 are trimmed, cleared of "N/A"
                            ' and "~", and quote-doubled before being appended.
                            txt_bl08 = Trim(Mid(sFileLine, 4, 280).Replace("N/A", ""))
                            txt_bl08 = Replace(txt_bl08, "'", "''")
                            txt_bl08 = Replace(txt_bl08, "~", "")
                            ' Consecutive H08 lines for one bill are joined with no separator. For
                            ' example, "ABC" then "DEF" leave "ABCDEF" in col50. Any space at a
                            ' line's edge is lost to the Trim above.
                            detail_h08 &= txt_bl08
                            dra(49) = detail_h08

                        Case "H10"
                            txt_bl10 = ""
                            txt_bl10 = Trim(Mid(sFileLine, 4, 210).Replace("N/A", ""))
                            txt_bl10 = Replace(txt_bl10, "'", "''")
                            txt_bl10 = Replace(txt_bl10, "~", "")
                            ' H10 text is accumulated the same way as H08, using 210 characters
                            ' per line, into col49.
                            detail_h10 &= txt_bl10
                            dra(48) = detail_h10
                    End Select

                Case "H09"
                    line_no += 1
                    ' H09 layout is 4-15 number, 16-18 IMO class and 19-22 UN number. These are
                    ' stored untrimmed.
                    sm_no_h09 = Mid(sFileLine, 4, 12)
                    imo_class = Mid(sFileLine, 16, 3)
                    un_no = Mid(sFileLine, 19, 4)
                    ' Mode is "1" when the 4-character UN number is blank or zero. Anything else is
                    ' "2", including text CInt cannot convert: " 0" gives 1, "  12" gives 2, "AB"
                    ' gives 2.
                    If Trim(un_no) = "" Then
                        sm_mode_h09 = "1"
                    Else
                        Try
                            If CInt(un_no) = 0 Then
                                sm_mode_h09 = "1"
                            Else
                                sm_mode_h09 = "2"
                            End If
                        Catch ex
                            sm_mode_h09 = "2"
                        End Try
                    End If
                    ' Unlike bill rows, each H09 row is added to dt2 immediately, so it does not
                    ' wait for the next record.
                    dra1 = dt2.NewRow
                    dra1(0) = sm_no_h09
                    dra1(1) = ""
                    dra1(2) = "N"
                    dra1(3) = sm_mode_h09
                    dra1(4) = un_no
                    dra1(5) = imo_class
                    dra1(6) = ""
                    ' Links this row to the latest H02 by its untrimmed 35-character bill number.
                    ' An H09 before any H02 gets an empty bill number.
                    dra1(7) = str_bl_h02
                    ' For example, three H09 lines after one H02 are stored with 1, 2 and 3. A
                    ' following H02 or H01 starts the count again at 1.
                    dra1(8) = line_no.ToString
                    str_bl_h02_pre = str_bl_h02
                    dt2.Rows.Add(dra1)

            End Select
        Next
        ' The last bill has no following H02, so its row is added here once the loop ends.
        If dra IsNot Nothing Then dt_detail.Rows.Add(dra)

        ' Binding happens only after the whole file is parsed, so the grids never show a partial
        ' import.
        dghead.DataSource = dt1
        ' Columns exist only after binding, so these settings must follow the DataSource
        ' assignment. The voyage, column 2 and the date become editable.
        dghead.Columns(0).ReadOnly = False
        dghead.Columns(2).ReadOnly = False
        dghead.Columns(8).ReadOnly = False
        ' The detail grid shows all 73 columns in table order, which is why the column indexes
        ' written by each record type must match the expected layout.
        dgdetail.DataSource = dt_detail
        dgsdetail.DataSource = dt2

        ' The label shows the number of H02 records parsed, for example "3 BL No.(s)" for three
        ' bills. This equals the detail row count.
        lbDet.Text = count_mawb.ToString & " BL No.(s)"

    End Sub

End Class
