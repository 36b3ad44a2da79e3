' Turns a fixed-width manifest text file into three in-memory tables and binds them to the form's
' grids for review. ImportMMAN_edi splits the file into lines and uses each line's three-character
' record type to choose its handling. Each HOU line adds a header row and looks up its callsign
' and agents in the database. H01 to H10 lines build one detail row per bill of lading, and each
' H09 adds a container row tied to the current bill. The pending detail row, the text accumulators
' and the container counter carry over from line to line, so the order of records in the file
' decides which bill each line belongs to. Failed lookups only show a message and leave fields
' blank, and the import carries on.
Partial Public Class frmImportXML
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns early when the first line is not a HOU record, without binding anything. Every field
    ''' is cut out by fixed 1-based positions with Mid. Mid returns a shorter or empty string
    ''' instead of throwing when a line is too short.
    ''' </summary>
    Private Sub ImportMMAN_edi(ByVal path As String)
        ' dr is the pending detail row. H02 creates it and H04 to H10 fill it, but it is added to
        ' dtDMMAN only later: when the line after an H10 is H01 or H02, or after the loop ends.
        ' dr1 serves both header and container rows, and those rows are added as soon as they are
        ' filled.
        Dim dr, dr1 As DataRow
        Dim str As String
        ' CRLF is replaced before a lone LF so that a Windows line ending becomes one CR, not two.
        ' Two CRs would give an empty element after the split, and the blank-line check in the
        ' loop would stop reading at that point.
        Dim sFileContent As String = My.Computer.FileSystem.ReadAllText(path, System.Text.Encoding.GetEncoding(874)).Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)
        Dim id_type As String
        Dim hou_num As String
        Dim shipagent_code As String
        Dim file_id As String
        Dim new_seq As String
        Dim fold_new_seq As String
        Dim company_tax As String
        Dim user_id As String

        Dim imp_date As String
        ' Numbers the containers within the current bill. H01 and H02 reset it to 0 and each H09
        ' adds 1, so the first container after an H02 gets 1.
        Dim num_seq As Integer
        Dim old_form As String
        Dim strshipagent_code As String
        Dim un_no As String
        Dim agent_code As String
        Dim voyage As String
        Dim no_bl As String
        Dim cargo_type_h02 As String
        Dim im_callsign As String
        Dim goods_no As String
        Dim unit_id As String
        Dim cargo_move_h02 As String
        Dim port_h02 As String
        Dim import_date As String
        Dim imo_class As String
        Dim remark As String
        Dim blank_datetime As String

        Dim shpr As String
        Dim gross_weight_h02 As String
        Dim weight_unit_h02 As String
        Dim measure_h02 As String
        Dim measure_unit_h02 As String
        Dim ship_cargo_marks As String
        Dim ship_cargo_good_desc As String
        Dim shp_addr1 As String
        Dim shp_addr1a As String
        Dim shp_addr2 As String
        Dim shp_addr2a As String
        Dim descrip1 As String
        Dim descrip2 As String
        Dim descrip3 As String
        Dim descrip4 As String
        Dim descrip5 As String
        Dim descrip_all As String
        Dim marks_all As String
        Dim phone_no As String
        Dim nmfd As String
        ' Counts the H02 records seen; the label is set from it after the loop.
        Dim num_s As Integer
        Dim tspt_act As String
        Dim process_ind As String
        Dim arr_date As String
        Dim BL_No As String
        Dim no As String
        Dim no1 As String
        Dim container_no As String
        Dim h(0) As Char
        h(0) = CChar(vbCr)
        Dim sa() As String
        ' Split takes a Char array, and since every line ending is now a CR, one separator is
        ' enough. A CR at the very end of the file leaves a last empty element, which ends the
        ' loop.
        sa = sFileContent.Split(h)
        remark = ""
        blank_datetime = ""
        phone_no = ""
        nmfd = ""
        arr_date = ""
        hou_num = ""
        user_id = ""
        company_tax = ""
        ' Takes the user id and company tax number from the first profile row whose flag is '1'.
        ' If no row matches, Rows(0) throws; the Finally block still closes the connection, and
        ' the exception leaves the method before any table is built.
        modGParam.SqlConn = Conn.OpenConnection(modGParam.StrConn)
        Try
            ds = Conn.SelectDataset("Select * from profile Where flag = '1'", "profile", modGParam.SqlConn)
            dt = ds.Tables("profile")
            user_id = dt.Rows(0).Item("xml_user_id").ToString()
            company_tax = dt.Rows(0).Item("company_tax_no").ToString
        Finally
            Conn.CloseConnection(modGParam.SqlConn)
        End Try

        ' Positions as filled by the HOU case: 0 voyage, 1 callsign, 2 left blank, 3 process_ind,
        ' 4 and 5 shipagent tax id and branch, 6 and 7 agent tax id and branch, 8 import date, 9
        ' user id, 10 blank, 11 shipagent code, 12 agent code.
        Dim dtHMMAN As DataTable = New DataTable("HMMAN")
        dtHMMAN.Columns.Add("col1", GetType(String))
        dtHMMAN.Columns.Add("col2", GetType(String))
        dtHMMAN.Columns.Add("col3", GetType(String))
        dtHMMAN.Columns.Add("col4", GetType(String))
        dtHMMAN.Columns.Add("col5", GetType(String))
        dtHMMAN.Columns.Add("col6", GetType(String))
        dtHMMAN.Columns.Add("col7", GetType(String))
        dtHMMAN.Columns.Add("col8", GetType(String))
        dtHMMAN.Columns.Add("col9", GetType(String))
        dtHMMAN.Columns.Add("col10", GetType(String))
        dtHMMAN.Columns.Add("col11", GetType(String))
        dtHMMAN.Columns.Add("col12", GetType(String))
        dtHMMAN.Columns.Add("col13", GetType(String))

        ' Of these 73 positional columns, the record handlers below never assign 7, 8, 10, 47 or
        ' 52 to 68. Those stay DBNull in every row, and so do 20 to 37 when a bill has no H05 or
        ' H06 line.
        Dim dtDMMAN As DataTable = New DataTable("DMMAN")
        dtDMMAN.Columns.Add("col1", GetType(String))
        dtDMMAN.Columns.Add("col2", GetType(String))
        dtDMMAN.Columns.Add("col3", GetType(String))
        dtDMMAN.Columns.Add("col4", GetType(String))
        dtDMMAN.Columns.Add("col5", GetType(String))
        dtDMMAN.Columns.Add("col6", GetType(String))
        dtDMMAN.Columns.Add("col7", GetType(String))
        dtDMMAN.Columns.Add("col8", GetType(String))
        dtDMMAN.Columns.Add("col9", GetType(String))
        dtDMMAN.Columns.Add("col10", GetType(String))
        dtDMMAN.Columns.Add("col11", GetType(String))
        dtDMMAN.Columns.Add("col12", GetType(String))
        dtDMMAN.Columns.Add("col13", GetType(String))
        dtDMMAN.Columns.Add("col14", GetType(String))
        dtDMMAN.Columns.Add("col15", GetType(String))
        dtDMMAN.Columns.Add("col16", GetType(String))
        dtDMMAN.Columns.Add("col17", GetType(String))
        dtDMMAN.Columns.Add("col18", GetType(String))
        dtDMMAN.Columns.Add("col19", GetType(String))
        dtDMMAN.Columns.Add("col20", GetType(String))
        dtDMMAN.Columns.Add("col21", GetType(String))
        dtDMMAN.Columns.Add("col22", GetType(String))
        dtDMMAN.Columns.Add("col23", GetType(String))
        dtDMMAN.Columns.Add("col24", GetType(String))
        dtDMMAN.Columns.Add("col25", GetType(String))
        dtDMMAN.Columns.Add("col26", GetType(String))
        dtDMMAN.Columns.Add("col27", GetType(String))
        dtDMMAN.Columns.Add("col28", GetType(String))
        dtDMMAN.Columns.Add("col29", GetType(String))
        dtDMMAN.Columns.Add("col30", GetType(String))
        dtDMMAN.Columns.Add("col31", GetType(String))
        dtDMMAN.Columns.Add("col32", GetType(String))
        dtDMMAN.Columns.Add("col33", GetType(String))
        dtDMMAN.Columns.Add("col34", GetType(String))
        dtDMMAN.Columns.Add("col35", GetType(String))
        dtDMMAN.Columns.Add("col36", GetType(String))
        dtDMMAN.Columns.Add("col37", GetType(String))
        dtDMMAN.Columns.Add("col38", GetType(String))
        dtDMMAN.Columns.Add("col39", GetType(String))
        dtDMMAN.Columns.Add("col40", GetType(String))
        dtDMMAN.Columns.Add("col41", GetType(String))
        dtDMMAN.Columns.Add("col42", GetType(String))
        dtDMMAN.Columns.Add("col43", GetType(String))
        dtDMMAN.Columns.Add("col44", GetType(String))
        dtDMMAN.Columns.Add("col45", GetType(String))
        dtDMMAN.Columns.Add("col46", GetType(String))
        dtDMMAN.Columns.Add("col47", GetType(String))
        dtDMMAN.Columns.Add("col48", GetType(String))
        dtDMMAN.Columns.Add("col49", GetType(String))
        dtDMMAN.Columns.Add("col50", GetType(String))
        dtDMMAN.Columns.Add("col51", GetType(String))
        dtDMMAN.Columns.Add("col52", GetType(String))
        dtDMMAN.Columns.Add("col53", GetType(String))
        dtDMMAN.Columns.Add("col54", GetType(String))
        dtDMMAN.Columns.Add("col55", GetType(String))
        dtDMMAN.Columns.Add("col56", GetType(String))
        dtDMMAN.Columns.Add("col57", GetType(String))
        dtDMMAN.Columns.Add("col58", GetType(String))
        dtDMMAN.Columns.Add("col59", GetType(String))
        dtDMMAN.Columns.Add("col60", GetType(String))
        dtDMMAN.Columns.Add("col61", GetType(String))
        dtDMMAN.Columns.Add("col62", GetType(String))
        dtDMMAN.Columns.Add("col63", GetType(String))
        dtDMMAN.Columns.Add("col64", GetType(String))
        dtDMMAN.Columns.Add("col65", GetType(String))
        dtDMMAN.Columns.Add("col66", GetType(String))
        dtDMMAN.Columns.Add("col67", GetType(String))
        dtDMMAN.Columns.Add("col68", GetType(String))
        dtDMMAN.Columns.Add("col69", GetType(String))
        dtDMMAN.Columns.Add("col70", GetType(String))
        dtDMMAN.Columns.Add("col71", GetType(String))
        dtDMMAN.Columns.Add("col72", GetType(String))
        dtDMMAN.Columns.Add("col73", GetType(String))

        ' Positions as filled by H09: 0 container number, 1 blank, 2 'N', 3 tspt_act, 4 un_no, 5
        ' imo_class, 6 blank, 7 bill number, 8 sequence within the bill.
        Dim dtSMMAN As DataTable = New DataTable("SMMAN")
        dtSMMAN.Columns.Add("col1", GetType(String))
        dtSMMAN.Columns.Add("col2", GetType(String))
        dtSMMAN.Columns.Add("col3", GetType(String))
        dtSMMAN.Columns.Add("col4", GetType(String))
        dtSMMAN.Columns.Add("col5", GetType(String))
        dtSMMAN.Columns.Add("col6", GetType(String))
        dtSMMAN.Columns.Add("col7", GetType(String))
        dtSMMAN.Columns.Add("col8", GetType(String))
        dtSMMAN.Columns.Add("col9", GetType(String))

        Dim old_bl_no As String = ""
        old_form = ""
        Dim str_packing As String = ""
        new_seq = ""
        file_id = ""
        strshipagent_code = ""
        num_seq = 0
        Dim update_form As String = ""
        ' countbl is only used to require that the first line of the file is a HOU record.
        Dim countbl As Integer = 0
        num_s = 0
        ' An empty or all-whitespace line ends the loop, so every record after it is ignored.
        For Each str In sa
            countbl = countbl + 1
            If Trim(str) = "" Then
                Exit For
            End If
            id_type = Mid(str, 1, 3)
            ' When the first line is not a header, the grids are emptied and the method returns
            ' before the new tables are bound.
            If countbl = 1 And id_type <> "HOU" Then
                MsgBox("Import File Not Match in Layout !!!")
                emtryGrid()
                Exit Sub
            End If

            ' update_form holds the previous line's record type and is set for every line,
            ' including types no Case handles. A detail row is therefore committed only when an
            ' H01 or H02 comes right after an H10. For example, H02, H07, H10, H02 commits the
            ' first bill's row when the second H02 arrives, before dr is replaced.
            If update_form = "H10" And (id_type = "H01" Or id_type = "H02") Then
                dtDMMAN.Rows.Add(dr)
            End If
            update_form = id_type

            ' A record type not listed in any Case is ignored, though it has already replaced
            ' update_form above.
            Select Case id_type
                Case "HOU"
                    agent_code = ""
                    ' HOU layout (1-based): 4–16 shipagent code, 17–26 voyage, 27–39 agent code,
                    ' 40–46, 47–50, 51–58 date, 59–60.
                    shipagent_code = Mid(str, 4, 13)

                    ' voyage and the callsign are trimmed. shipagent_code and agent_code keep
                    ' their padding and are used as they are, both in the lookups and in columns
                    ' 11 and 12.
                    voyage = Trim(Mid(str, 17, 10))
                    agent_code = Mid(str, 27, 13)
                    im_callsign = Trim(Mid(str, 40, 7))
                    fold_new_seq = Mid(str, 47, 4)
                    imp_date = Mid(str, 51, 8)
                    ' Rearranges the eight characters, read in yyyyMMdd order, into 'yyyy-MM-dd
                    ' 00:00:00' text. Nothing checks that they form a valid date.
                    import_date = Mid(imp_date, 1, 4) & "-" & Mid(imp_date, 5, 2) & "-" & Mid(imp_date, 7, 2) & " 00:00:00"
                    process_ind = Mid(str, 59, 2)
                    dr1 = dtHMMAN.NewRow
                    dr1(0) = voyage
                    ' The callsign must exist in the callsign table. If SelectData reports no
                    ' rows, a message is shown and column 1 stays blank, but the import goes on.
                    ' Apostrophes are doubled because the value is joined into the SQL text.
                    If Conn.SelectData("Select * from callsign Where callsign = '" & Replace(im_callsign, "'", "''") & "'", "callsign", modGParam.SqlConn) > 0 Then
                        dr1(1) = im_callsign
                    Else
                        MsgBox("Callsign = " & im_callsign & " ไม่มีอยู่ใน Master Callsign")
                        dr1(1) = ""
                    End If
                    Conn.CloseConnection(modGParam.SqlConn)
                    dr1(2) = ""
                    dr1(3) = process_ind
                    ' The connection is reopened before each dataset query and closed again after
                    ' it.
                    modGParam.SqlConn = Conn.OpenConnection(modGParam.StrConn)
                    ds = Conn.SelectDataset("Select * from shipagent Where shipagent_code = '" & Replace(shipagent_code, "'", "''") & "'", "ship", modGParam.SqlConn)
                    dt = ds.Tables("ship")
                    ' Columns 4 and 5 get the tax id and branch only when the shipagent row exists
                    ' and its tax id is not empty. In both other cases a message is shown and both
                    ' columns are blank.
                    If dt.Rows.Count > 0 Then
                        If dt.Rows(0).Item("tax_id").ToString = "" Then
                            MsgBox("Shipagent Code = " & shipagent_code & " ไม่มี Tax Id กรุณาบันทึกใน Master shipagent")
                            dr1(4) = ""
                            dr1(5) = ""
                        Else
                            dr1(4) = dt.Rows(0).Item("tax_id").ToString
                            dr1(5) = dt.Rows(0).Item("shipagent_branch").ToString
                        End If
                    Else
                        MsgBox("Shipagent Code = " & shipagent_code & " ไม่มีใน Master shipagent กรุณาเพิ่มข้อมูล")
                        dr1(4) = ""
                        dr1(5) = ""
                    End If
                    Conn.CloseConnection(modGParam.SqlConn)
                    modGParam.SqlConn = Conn.OpenConnection(modGParam.StrConn)
                    ' The same shipagent lookup and the same rules, but keyed by agent_code and
                    ' filling columns 6 and 7.
                    ds = Conn.SelectDataset("Select * from shipagent Where shipagent_code = '" & Replace(agent_code, "'", "''") & "'", "agent", modGParam.SqlConn)
                    dt = ds.Tables("agent")
                    If dt.Rows.Count > 0 Then
                        If dt.Rows(0).Item("tax_id").ToString = "" Then
                            MsgBox("Agent Code = " & agent_code & " ไม่มี Tax Id กรุณาบันทึกใน Master shipagent")
                            dr1(6) = ""
                            dr1(7) = ""
                        Else
                            dr1(6) = dt.Rows(0).Item("tax_id").ToString
                            dr1(7) = dt.Rows(0).Item("shipagent_branch").ToString
                        End If
                    Else
                        MsgBox("Agent Code = " & agent_code & " ไม่มีใน Master shipagent กรุณาเพิ่มข้อมูล")
                        dr1(6) = ""
                        dr1(7) = ""
                    End If
                    Conn.CloseConnection(modGParam.SqlConn)

                    dr1(8) = import_date
                    dr1(9) = user_id
                    dr1(10) = ""
                    dr1(11) = shipagent_code
                    dr1(12) = agent_code

                    dtHMMAN.Rows.Add(dr1)
                ' All these types write into the pending row dr, so an H04 to H10 line relies on
                ' an earlier H02 having created it.
                Case "H01", "H02", "H04", "H05", "H06", "H07", "H08", "H10"
                    Select Case id_type
                        Case "H01"
                            ' H01 only stores the bill number and restarts container numbering; it
                            ' does not start a new detail row.
                            no_bl = Mid(str, 4, 35)
                            num_seq = 0
                        Case "H02"
                            ' Each H02 starts a new bill: a fresh row, container numbering back to
                            ' zero, and the H08 and H10 accumulators cleared so text from the
                            ' previous bill does not carry over.
                            num_s += 1
                            dr = dtDMMAN.NewRow
                            num_seq = 0
                            descrip_all = ""
                            marks_all = ""
                            ' The detail row gets the trimmed bill number. The untrimmed
                            ' 35-character form is kept for column 7 of the container rows, so the
                            ' two keys differ by their trailing padding.
                            BL_No = Trim(Mid(str, 4, 35))
                            old_bl_no = Mid(str, 4, 35)
                            ' The weight has an implied decimal point. The 12 characters at 39 to
                            ' 50 and the 3 at 51 to 53 are joined with '.', so '000000001250' and
                            ' '500' become '000000001250.500' before gen.FormatNumber. The measure
                            ' works the same way with 9 and 3 characters at 57 to 68.
                            gross_weight_h02 = gen.FormatNumber(Mid(str, 39, 12) & "." & Mid(str, 51, 3), "1")
                            weight_unit_h02 = Mid(str, 54, 3)
                            measure_h02 = gen.FormatNumber(Mid(str, 57, 9) & "." & Mid(str, 66, 3), "1")
                            measure_unit_h02 = Mid(str, 69, 3)
                            port_h02 = Mid(str, 72, 5)
                            cargo_type_h02 = Mid(str, 77, 1)
                            cargo_move_h02 = Mid(str, 78, 1)
                            ' A blank or 'X' cargo-move code, in either case, is stored as 'O'.
                            If Trim(cargo_move_h02) = "" Or UCase(Trim(cargo_move_h02)) = "X" Then
                                cargo_move_h02 = "O"
                            End If
                            dr(0) = BL_No
                            dr(1) = gross_weight_h02
                            dr(2) = weight_unit_h02
                            dr(3) = measure_h02
                            dr(4) = measure_unit_h02
                            dr(9) = port_h02
                            ' Column 51 takes the cargo type and column 50 the cargo move, the
                            ' reverse of their order in the line.
                            dr(51) = cargo_type_h02
                            dr(50) = cargo_move_h02
                            ' Fills the columns that H04 sets with empty strings, so a bill
                            ' without an H04 line holds text there rather than DBNull.
                            dr(11) = ""
                            dr(12) = ""
                            dr(13) = ""
                            dr(14) = ""
                            dr(15) = ""
                            dr(16) = ""
                            dr(17) = ""
                            dr(18) = ""
                            dr(19) = ""
                            dr(69) = ""
                            dr(38) = ""
                            dr(39) = ""
                            dr(40) = ""
                            dr(41) = ""
                            dr(42) = ""
                            dr(43) = ""
                            dr(44) = ""
                            dr(45) = ""
                            dr(46) = ""
                            dr(72) = ""
                        Case "H04"
                            ' The trimmed line goes through gen.FullSpace with 216 before slicing.
                            ' The last position read here is 215 (76 + 140 − 1): the code is at 4
                            ' to 5, the address at 6 to 75 and its continuation at 76 to 215.
                            str = gen.FullSpace(Trim(str), 216)
                            shpr = Mid(str, 4, 2)
                            shp_addr1 = ""
                            shp_addr1 = Mid(str, 6, 70)
                            shp_addr1a = ""
                            shp_addr1a = Mid(str, 76, 140)
                            shp_addr1a = Replace(shp_addr1a, "'", "''")
                            ship_cargo_marks = Trim(shp_addr1 & shp_addr1a & " " & shpr)
                            ' 'N/A' is removed wherever it appears, not only as a whole field.
                            ' Column 14 keeps the first 35 characters of the continuation; column
                            ' 69 joins address, continuation and the two-character code with
                            ' spaces.
                            dr(11) = shp_addr1.Replace("N/A", "")
                            dr(12) = ""
                            dr(13) = ""
                            dr(14) = Trim(Mid(shp_addr1a, 1, 35).Replace("N/A", ""))
                            dr(15) = ""
                            dr(16) = ""
                            dr(17) = ""
                            dr(18) = ""
                            dr(19) = shpr
                            dr(69) = shp_addr1.Replace("N/A", "") & " " & Trim(shp_addr1a).Replace("N/A", "") & " " & shpr
                            dr(38) = ""
                            dr(39) = ""
                            dr(40) = ""
                            dr(41) = ""
                            dr(42) = ""
                            dr(43) = ""
                            dr(44) = ""
                            dr(45) = ""
                            dr(46) = ""
                            dr(72) = ""

                        Case "H05"
                            str = gen.FullSpace(Trim(str), 216)
                            ' H05 uses the H04 positions. The text at 6 to 75 goes to column 20.
                            ' The 140-character description is split into column 23 (characters 1
                            ' to 70), 24 (71 to 105) and 25 (106 to 140). Column 70 holds
                            ' everything joined with spaces.
                            no = Mid(str, 4, 2)
                            descrip1 = ""
                            shp_addr2 = ""
                            shp_addr2 = Mid(str, 6, 70)
                            shp_addr2 = Replace(shp_addr2, "'", "''")
                            descrip1 = Mid(str, 76, 140).Replace("N/A", "")
                            descrip1 = Replace(descrip1, "'", "''")
                            ship_cargo_good_desc = Trim(shp_addr2.Replace("N/A", "") & descrip1 & " " & no)
                            dr(20) = shp_addr2
                            dr(21) = ""
                            dr(22) = ""
                            dr(23) = Trim(Mid(descrip1, 1, 70).Replace("N/A", ""))
                            dr(24) = Trim(Mid(descrip1, 71, 35).Replace("N/A", ""))
                            dr(25) = Trim(Mid(descrip1, 106, 35).Replace("N/A", ""))
                            dr(26) = ""
                            dr(27) = ""
                            dr(28) = no
                            dr(70) = shp_addr2 & " " & Trim(descrip1) & " " & no

                        Case "H06"
                            str = gen.FullSpace(Trim(str), 216)
                            ' H06 has the same layout as H05 but writes the text to column 29, the
                            ' trimmed code to column 37 and the joined text to column 71; columns
                            ' 30 to 36 are cleared.
                            no1 = Trim(Mid(str, 4, 2))
                            descrip2 = ""
                            shp_addr2a = ""
                            shp_addr2a = Mid(str, 6, 70)
                            shp_addr2a = Replace(shp_addr2a, "'", "''")
                            descrip2 = Mid(str, 76, 140).Replace("N/A", "")
                            descrip2 = Replace(descrip2, "'", "''")
                            descrip3 = Trim(shp_addr2a.Replace("N/A", "") & " " & descrip2 & " " & no1)
                            dr(29) = shp_addr2a
                            dr(30) = ""
                            dr(31) = ""
                            dr(32) = ""
                            dr(33) = ""
                            dr(34) = ""
                            dr(35) = ""
                            dr(36) = ""
                            dr(37) = no1
                            dr(71) = descrip3.Replace("N/A", "")

                        Case "H07"
                            ' The quantity is the 7 characters at 4 to 10, formatted by
                            ' gen.FormatNumber with '3'. The unit is at 11 to 13 and is trimmed
                            ' into column 6.
                            goods_no = gen.FormatNumber(Mid(str, 4, 7), "3")
                            unit_id = Mid(str, 11, 3)
                            dr(5) = goods_no
                            dr(6) = Trim(unit_id)
                        Case "H08"
                            descrip4 = ""
                            ' Each H08 line adds up to 280 characters from position 4, with 'N/A'
                            ' and '~' removed and apostrophes doubled. Pieces are joined with no
                            ' separator and column 49 is rewritten with the running total: 'ABC'
                            ' then 'DEF' give 'ABCDEF'. Since each piece is trimmed, a space at
                            ' the end of a line is lost.
                            descrip4 = Trim(Mid(str, 4, 280).Replace("N/A", ""))
                            descrip4 = Replace(descrip4, "'", "''")
                            descrip4 = Replace(descrip4, "~", "")
                            descrip_all = descrip_all & descrip4
                            dr(49) = descrip_all
                        Case "H10"
                            descrip5 = ""
                            ' Works like H08, accumulating up to 210 characters per line into
                            ' marks_all and column 48. H10 is also the only type after which a
                            ' following H01 or H02 commits the row.
                            descrip5 = Trim(Mid(str, 4, 210).Replace("N/A", ""))
                            descrip5 = Replace(descrip5, "'", "''")
                            descrip5 = Replace(descrip5, "~", "")
                            marks_all = marks_all & descrip5
                            dr(48) = marks_all
                    End Select
                Case "H09"
                    ' H09 never touches dr. Each H09 becomes a container row at once, linked to
                    ' its bill by the last H02's untrimmed number and numbered by num_seq.
                    num_seq += 1
                    ' H09 layout: 4–15 container_no, 16–18, 19–22.
                    container_no = Mid(str, 4, 12)
                    imo_class = Mid(str, 16, 3)
                    un_no = Mid(str, 19, 4)
                    ' A blank or numerically zero un_no gives '1'. Any other value gives '2',
                    ' including text CInt cannot convert, because that exception is caught. For
                    ' example, '0000' gives '1', '0012' gives '2' and 'AB12' gives '2'.
                    If Trim(un_no) = "" Then
                        tspt_act = "1"
                    Else
                        Try
                            If CInt(un_no) = 0 Then
                                tspt_act = "1"
                            Else
                                tspt_act = "2"
                            End If
                        Catch ex As Exception
                            tspt_act = "2"
                        End Try
                    End If
                    dr1 = dtSMMAN.NewRow
                    dr1(0) = container_no
                    dr1(1) = ""
                    dr1(2) = "N"
                    dr1(3) = tspt_act
                    dr1(4) = un_no
                    dr1(5) = imo_class
                    dr1(6) = ""
                    dr1(7) = old_bl_no
                    dr1(8) = num_seq.ToString
                    old_form = old_bl_no
                    dtSMMAN.Rows.Add(dr1)
            End Select
        Next
        ' Once every line has been read, the pending row is committed here unless it was already
        ' added to the table.
        If dr IsNot Nothing AndAlso dr.RowState = DataRowState.Detached Then
            dtDMMAN.Rows.Add(dr)
        End If
        ' Only header columns 0, 2 and 8 (voyage, the blank column and the import date) are made
        ' editable. The tables are only shown here; this method writes nothing to the database.
        Me.dghead.DataSource = dtHMMAN
        Me.dghead.Columns(0).ReadOnly = False
        Me.dghead.Columns(2).ReadOnly = False
        Me.dghead.Columns(8).ReadOnly = False

        Me.dgdetail.DataSource = dtDMMAN
        Me.dgsdetail.DataSource = dtSMMAN
        ' Counts H02 records, not distinct bill numbers, so a bill that appears twice is counted
        ' twice.
        Me.lbDet.Text = (num_s).ToString() & " BL No.(s)"
    End Sub
End Class
