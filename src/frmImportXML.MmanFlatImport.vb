' Reads a fixed-width manifest text file and loads it into three in-memory tables shown in the
' form's grids: one header table, one bill-of-lading (BL) detail table and one container table.
' Each line's record type is chosen only by its length, after a four-character prefix is stripped
' from 175-, 4464- and 38-character lines; there are two header layouts (171, 157), two BL layouts
' (4460, 3514) and two container layouts (28, 34). Header lines also add unknown ship-agent tax
' IDs to the shipagent table and check the callsign against the callsign table. Each container row
' is tied to the BL line read most recently before it, so a BL line must precede its containers. A
' blank line ends reading, and any other line length aborts the whole import.
Imports eman
Partial Public Class frmImportXML
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Parses the file at path and binds the results to dghead (header), dgdetail (BL detail) and
    ''' dgsdetail (containers). Problems are reported through message boxes rather than exceptions,
    ''' except for the profile lookup below. Database work opens and closes SqlConn around each
    ''' group of queries, and ds and dt are reused as scratch for every lookup.
    ''' </summary>
    Private Sub ImportMMAN(ByVal path As String)
        ' Code page 874 is the Thai Windows encoding, so Thai text in the file is decoded
        ' correctly. CRLF and LF become CR first so that each line break ends up as a single CR
        ' for the split below.
        Dim txt As String = My.Computer.FileSystem.ReadAllText(path, System.Text.Encoding.GetEncoding(874)).Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)
        Dim dr As DataRow
        Dim CurBLNo, PrevBLNo, OldBLNo, NewBLNo As String
        Dim BLCount, Count As Integer
        Dim YY, MM, DD, row As String
        Dim cellObj As DataGridViewCell
        Dim rowObj As DataGridViewRow
        Dim dtt As DataTable
        Dim BSN As String
        Dim dts As DataTable
        Dim dt_container As DataTable
        Dim XmlUserID As String
        ' With CRLF and LF already turned into CR, the lines are split on the carriage return. The
        ' text after the last CR becomes an empty final element, which the blank-line check stops
        ' on.
        Dim txtline() As String = txt.Split(vbCrLf)
        YY = "" : MM = "" : DD = "" : BSN = "" : CurBLNo = "" : XmlUserID = "" : OldBLNo = ""
        SqlConn = Conn.OpenConnection(StrConn)
        Try
            ' xml_user_id comes from the first profile row whose flag is '1' and is copied into
            ' column 9 of every header row. If no row matches, Rows(0) throws. The Finally block
            ' still closes the connection, and the exception leaves the method before any table is
            ' built.
            ds = Conn.SelectDataset("Select * from profile Where flag = '1'", "profile", SqlConn)
            dt = ds.Tables("profile")
            XmlUserID = dt.Rows(0).Item("xml_user_id").ToString
        Finally
            Conn.CloseConnection(SqlConn)
        End Try
        ' Header table with 13 string columns. Both header layouts fill them by index 0 to 12.
        dtt = New DataTable("HMMAN")
        dtt.Columns.Add("col1", System.Type.GetType("System.String"))
        dtt.Columns.Add("col2", System.Type.GetType("System.String"))
        dtt.Columns.Add("col3", System.Type.GetType("System.String"))
        dtt.Columns.Add("col4", System.Type.GetType("System.String"))
        dtt.Columns.Add("col5", System.Type.GetType("System.String"))
        dtt.Columns.Add("col6", System.Type.GetType("System.String"))
        dtt.Columns.Add("col7", System.Type.GetType("System.String"))
        dtt.Columns.Add("col8", System.Type.GetType("System.String"))
        dtt.Columns.Add("col9", System.Type.GetType("System.String"))
        dtt.Columns.Add("col10", System.Type.GetType("System.String"))
        dtt.Columns.Add("col11", System.Type.GetType("System.String"))
        dtt.Columns.Add("col12", System.Type.GetType("System.String"))
        dtt.Columns.Add("col13", System.Type.GetType("System.String"))

        ' BL detail table with 73 string columns. Indexes 0 to 68 roughly follow the file order.
        ' Indexes 69 to 72 hold the four 512-character party address fields, which are placed at
        ' the end rather than in sequence.
        dts = New DataTable("DMMAN")
        dts.Columns.Add("col1", System.Type.GetType("System.String"))
        dts.Columns.Add("col2", System.Type.GetType("System.String"))
        dts.Columns.Add("col3", System.Type.GetType("System.String"))
        dts.Columns.Add("col4", System.Type.GetType("System.String"))
        dts.Columns.Add("col5", System.Type.GetType("System.String"))
        dts.Columns.Add("col6", System.Type.GetType("System.String"))
        dts.Columns.Add("col7", System.Type.GetType("System.String"))
        dts.Columns.Add("col8", System.Type.GetType("System.String"))
        dts.Columns.Add("col9", System.Type.GetType("System.String"))
        dts.Columns.Add("col10", System.Type.GetType("System.String"))
        dts.Columns.Add("col11", System.Type.GetType("System.String"))
        dts.Columns.Add("col12", System.Type.GetType("System.String"))
        dts.Columns.Add("col13", System.Type.GetType("System.String"))
        dts.Columns.Add("col14", System.Type.GetType("System.String"))
        dts.Columns.Add("col15", System.Type.GetType("System.String"))
        dts.Columns.Add("col16", System.Type.GetType("System.String"))
        dts.Columns.Add("col17", System.Type.GetType("System.String"))
        dts.Columns.Add("col18", System.Type.GetType("System.String"))
        dts.Columns.Add("col19", System.Type.GetType("System.String"))
        dts.Columns.Add("col20", System.Type.GetType("System.String"))
        dts.Columns.Add("col21", System.Type.GetType("System.String"))
        dts.Columns.Add("col22", System.Type.GetType("System.String"))
        dts.Columns.Add("col23", System.Type.GetType("System.String"))
        dts.Columns.Add("col24", System.Type.GetType("System.String"))
        dts.Columns.Add("col25", System.Type.GetType("System.String"))
        dts.Columns.Add("col26", System.Type.GetType("System.String"))
        dts.Columns.Add("col27", System.Type.GetType("System.String"))
        dts.Columns.Add("col28", System.Type.GetType("System.String"))
        dts.Columns.Add("col29", System.Type.GetType("System.String"))
        dts.Columns.Add("col30", System.Type.GetType("System.String"))
        dts.Columns.Add("col31", System.Type.GetType("System.String"))
        dts.Columns.Add("col32", System.Type.GetType("System.String"))
        dts.Columns.Add("col33", System.Type.GetType("System.String"))
        dts.Columns.Add("col34", System.Type.GetType("System.String"))
        dts.Columns.Add("col35", System.Type.GetType("System.String"))
        dts.Columns.Add("col36", System.Type.GetType("System.String"))
        dts.Columns.Add("col37", System.Type.GetType("System.String"))
        dts.Columns.Add("col38", System.Type.GetType("System.String"))
        dts.Columns.Add("col39", System.Type.GetType("System.String"))
        dts.Columns.Add("col40", System.Type.GetType("System.String"))
        dts.Columns.Add("col41", System.Type.GetType("System.String"))
        dts.Columns.Add("col42", System.Type.GetType("System.String"))
        dts.Columns.Add("col43", System.Type.GetType("System.String"))
        dts.Columns.Add("col44", System.Type.GetType("System.String"))
        dts.Columns.Add("col45", System.Type.GetType("System.String"))
        dts.Columns.Add("col46", System.Type.GetType("System.String"))
        dts.Columns.Add("col47", System.Type.GetType("System.String"))
        dts.Columns.Add("col48", System.Type.GetType("System.String"))
        dts.Columns.Add("col49", System.Type.GetType("System.String"))
        dts.Columns.Add("col50", System.Type.GetType("System.String"))
        dts.Columns.Add("col51", System.Type.GetType("System.String"))
        dts.Columns.Add("col52", System.Type.GetType("System.String"))
        dts.Columns.Add("col53", System.Type.GetType("System.String"))
        dts.Columns.Add("col54", System.Type.GetType("System.String"))
        dts.Columns.Add("col55", System.Type.GetType("System.String"))
        dts.Columns.Add("col56", System.Type.GetType("System.String"))
        dts.Columns.Add("col57", System.Type.GetType("System.String"))
        dts.Columns.Add("col58", System.Type.GetType("System.String"))
        dts.Columns.Add("col59", System.Type.GetType("System.String"))
        dts.Columns.Add("col60", System.Type.GetType("System.String"))
        dts.Columns.Add("col61", System.Type.GetType("System.String"))
        dts.Columns.Add("col62", System.Type.GetType("System.String"))
        dts.Columns.Add("col63", System.Type.GetType("System.String"))
        dts.Columns.Add("col64", System.Type.GetType("System.String"))
        dts.Columns.Add("col65", System.Type.GetType("System.String"))
        dts.Columns.Add("col66", System.Type.GetType("System.String"))
        dts.Columns.Add("col67", System.Type.GetType("System.String"))
        dts.Columns.Add("col68", System.Type.GetType("System.String"))
        dts.Columns.Add("col69", System.Type.GetType("System.String"))
        dts.Columns.Add("col70", System.Type.GetType("System.String"))
        dts.Columns.Add("col71", System.Type.GetType("System.String"))
        dts.Columns.Add("col72", System.Type.GetType("System.String"))
        dts.Columns.Add("col73", System.Type.GetType("System.String"))

        ' Container table with 9 string columns. Index 0 is the 17-character container field, 1 to
        ' 6 are codes taken or derived from the line, 7 is the owning BL key and 8 is the
        ' container's sequence number within that BL.
        dt_container = New DataTable("SMMAN")
        dt_container.Columns.Add("col1", System.Type.GetType("System.String"))
        dt_container.Columns.Add("col2", System.Type.GetType("System.String"))
        dt_container.Columns.Add("col3", System.Type.GetType("System.String"))
        dt_container.Columns.Add("col4", System.Type.GetType("System.String"))
        dt_container.Columns.Add("col5", System.Type.GetType("System.String"))
        dt_container.Columns.Add("col6", System.Type.GetType("System.String"))
        dt_container.Columns.Add("col7", System.Type.GetType("System.String"))
        dt_container.Columns.Add("col8", System.Type.GetType("System.String"))
        dt_container.Columns.Add("col9", System.Type.GetType("System.String"))

        ' CurBLNo holds the key of the most recent BL line. PrevBLNo holds the key that was in
        ' effect for the previous container line. Comparing the two flags the first container
        ' after each new BL.
        OldBLNo = "" : NewBLNo = "" : CurBLNo = "" : PrevBLNo = "" : row = "" : BLCount = 0 : Count = 0
        ' Count_Cont numbers the containers within the current BL. Each BL line resets it to 0, so
        ' the first container after a BL gets 1, the second 2, and so on.
        Dim Count_Cont As Integer = 0 : BSN = ""
        For Each line As String In txtline
            ' Count is the 1-based line number and is used only in the layout-mismatch message.
            Count = Count + 1
            ' The first blank or whitespace-only line ends the loop, so any lines after it are
            ' never read. The grids are still bound to whatever was parsed up to that point.
            If Trim(line) = "" Then Exit For
            ' Mid(line, 5, 171) drops the first four characters of a 175-character line, leaving
            ' 171 so it falls into the 171 header branch below. In the same way 4464 becomes 4460
            ' and 38 becomes 34. These trims must run before the length dispatch.
            If Len(line) = 175 Then line = Mid(line, 5, 171)
            If Len(line) = 4464 Then line = Mid(line, 5, 4460)
            If Len(line) = 38 Then line = Mid(line, 5, 34)
            ' Header layout A: first tax ID at 31-47 with branch at 48-53, second tax ID at 54-70
            ' with branch at 71-76, callsign at 77-111, col0 at 112-128 and an eight-digit date at
            ' 129-136.
            If Len(line) = 171 Then
                SqlConn = Conn.OpenConnection(StrConn)
                ' Makes sure both tax IDs exist in shipagent. A new row uses the trimmed tax ID as
                ' shipagent_code, tax_id and company_tax_id, with branch '000000'. Single quotes
                ' are doubled so the value stays inside the SQL literal.
                If Conn.SelectData("Select * from shipagent Where tax_id = '" & Trim(Mid(line, 31, 17)).Replace("'", "''") & "'", "ship", SqlConn) <= 0 Then
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & Trim(Mid(line, 31, 17)).Replace("'", "''") & "','" & Trim(Mid(line, 31, 17)).Replace("'", "''") & "','" & Trim(Mid(line, 31, 17)).Replace("'", "''") & "','000000')", SqlConn)
                End If
                If Conn.SelectData("Select * from shipagent Where tax_id = '" & Trim(Mid(line, 54, 17)).Replace("'", "''") & "'", "ship", SqlConn) <= 0 Then
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & Trim(Mid(line, 54, 17)).Replace("'", "''") & "','" & Trim(Mid(line, 54, 17)).Replace("'", "''") & "','" & Trim(Mid(line, 54, 17)).Replace("'", "''") & "','000000')", SqlConn)
                End If
                Conn.CloseConnection(SqlConn)
                ' Called once for each header line, before dghead is bound at the end of the
                ' method.
                SetgridHeaderStyle(dghead)
                dr = dtt.NewRow
                dr(0) = Trim(Mid(line, 112, 17))
                ' A callsign not found in the callsign table shows a message naming it, and col1
                ' is left blank. The import still continues with the rest of the line.
                If Conn.SelectData("Select * from callsign Where callsign = '" & Trim((Mid(line, 77, 35))).Replace("'", "''") & "'", "callsign", SqlConn) > 0 Then
                    dr(1) = Trim((Mid(line, 77, 35)))
                Else
                    MsgBox("Callsign = " & Trim((Mid(line, 77, 35))) & " ไม่มีอยู่ใน Master Callsign")
                    dr(1) = ""
                End If
                Conn.CloseConnection(SqlConn)
                dr(2) = Trim(Mid(line, 14, 17))
                dr(3) = ""
                SqlConn = Conn.OpenConnection(StrConn)
                ' First agent. If no row is found, the agent is inserted and the row stores the
                ' tax ID as the code with branch '000000'. Otherwise the branch comes from the
                ' file (chars 48-53) and col11 takes the stored shipagent_code. Once the insert at
                ' the top of this branch has succeeded, the Else path is the one taken.
                ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" & Trim(Mid(line, 31, 17)).Replace("'", "''") & "'", "ship", SqlConn)
                dt = ds.Tables("ship")
                If dt.Rows.Count = 0 Then
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & Trim(Mid(line, 31, 17)).Replace("'", "''") & "','" & Trim(Mid(line, 31, 17)).Replace("'", "''") & "','" & Trim(Mid(line, 31, 17)).Replace("'", "''") & "','000000')", SqlConn)
                    dr(4) = Trim(Mid(line, 31, 17))
                    dr(5) = "000000"
                    dr(11) = Trim(Mid(line, 31, 17))
                Else
                    dr(4) = Trim(Mid(line, 31, 17))
                    dr(5) = Trim(Mid(line, 48, 6))
                    dr(11) = dt.Rows(0).Item("shipagent_code").ToString
                End If
                Conn.CloseConnection(SqlConn)
                SqlConn = Conn.OpenConnection(StrConn)
                Dim str As String
                str = "Select * from shipagent Where tax_id = '" & Trim(Mid(line, 54, 17)).Replace("'", "''") & "'"
                ' Second agent, handled the same way: tax ID at 54-70 and file branch at 71-76,
                ' with the stored code going to col12.
                ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" & Trim(Mid(line, 54, 17)).Replace("'", "''") & "'", "ship", SqlConn)
                dt = ds.Tables("ship")
                If dt.Rows.Count = 0 Then
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & Trim(Mid(line, 54, 17)).Replace("'", "''") & "','" & Trim(Mid(line, 54, 17)).Replace("'", "''") & "','" & Trim(Mid(line, 54, 17)).Replace("'", "''") & "','000000')", SqlConn)
                    dr(6) = Trim(Mid(line, 54, 17))
                    dr(7) = "000000"
                    dr(12) = Trim(Mid(line, 54, 17))
                Else
                    dr(6) = Trim(Mid(line, 54, 17))
                    dr(7) = Trim(Mid(line, 71, 6))
                    dr(12) = dt.Rows(0).Item("shipagent_code").ToString
                End If
                Conn.CloseConnection(SqlConn)
                ' Builds "YYYY-MM-DD 00:00:00" from characters 129-132, 133-134 and 135-136.
                ' Nothing checks that these characters are digits or form a valid date.
                YY = Mid(line, 129, 4)
                MM = Mid(line, 133, 2)
                DD = Mid(line, 135, 2)
                dr(8) = YY & "-" & MM & "-" & DD & " 00:00:00"
                dr(9) = XmlUserID
                dr(10) = ""
                dtt.Rows.Add(dr)
            ElseIf Len(line) = 28 Then
                Count_Cont = Count_Cont + 1
                dr = dt_container.NewRow
                dr(0) = Mid(line, 1, 17)
                ' On a 28-character line, Mid(line, 29, 1) returns an empty string, so this test
                ' is false. col1 therefore depends only on the BL comparison. Trace: BL A, c1, c2,
                ' BL B, c3 gives c1 "8" (A vs ""), c2 "7", c3 "8". A container read before any BL
                ' line gets "7", because both keys are empty.
                If UCase(Trim(Mid(line, 29, 1))) = "N" Then
                    dr(1) = "7"
                Else
                    If CurBLNo = PrevBLNo Then
                        dr(1) = "7"
                    Else
                        dr(1) = "8"
                    End If
                End If
                dr(2) = "N"
                dr(3) = Trim(Mid(line, 18, 3))
                dr(4) = Trim(Mid(line, 21, 4))
                dr(5) = Trim(Mid(line, 25, 4))
                dr(6) = ""
                dr(7) = CurBLNo
                dr(8) = Count_Cont.ToString
                ' PrevBLNo is updated only after col1 is decided, so the next container under the
                ' same BL compares equal and gets "7".
                PrevBLNo = CurBLNo
                dt_container.Rows.Add(dr)
            ElseIf Len(line) = 34 Then
                Count_Cont = Count_Cont + 1
                dr = dt_container.NewRow
                dr(0) = Mid(line, 1, 17)
                ' When chars 18-20 are blank, col1 is derived: an 'N' flag at char 34 forces "7",
                ' and otherwise the BL-change rule applies. Non-blank chars 18-20 are kept
                ' untrimmed.
                If Trim(Mid(line, 18, 3)) = "" Then
                    If UCase(Trim(Mid(line, 34, 1))) = "N" Then
                        dr(1) = "7"
                    Else
                        If CurBLNo = PrevBLNo Then
                            dr(1) = "7"
                        Else
                            dr(1) = "8"
                        End If
                    End If
                Else
                    dr(1) = Mid(line, 18, 3)
                End If
                If Trim(Mid(line, 21, 4)) = "" Then
                    dr(2) = "N"
                Else
                    dr(2) = Mid(line, 21, 4)
                End If
                dr(3) = Mid(line, 25, 1)
                dr(4) = Mid(line, 26, 4)
                dr(5) = Mid(line, 30, 4)
                ' col3 follows col4. If col4 trims to "" or exactly "0", a blank col3 becomes "1"
                ' and a non-blank one is kept. Any other col4 forces col3 to "2". For example,
                ' col4 "0020" gives "2", and so does "0000", because it trims to "0000" and not
                ' "0".
                If Trim(dr(4)) = "" Or Trim(dr(4)) = "0" Then
                    If Trim(dr(3)) = "" Then dr(3) = "1"
                Else
                    dr(3) = "2"
                End If
                dr(6) = Trim(Mid(line, 34, 1))
                dr(7) = CurBLNo
                ' The integer is converted to text when it is stored in the string column.
                dr(8) = Count_Cont
                PrevBLNo = dr(7)
                dt_container.Rows.Add(dr)
            ElseIf Len(line) = 4460 Then
                BLCount = BLCount + 1
                ' Resetting here restarts container numbering at 1 for this BL. CurBLNo then
                ' becomes the key that following container lines copy into their col7.
                Count_Cont = 0
                dr = dts.NewRow
                dr(0) = Trim(Mid(line, 1, 35))
                CurBLNo = Trim(Mid(line, 1, 35))
                ' The amount is passed to gen.FormatNumber as 8 integer characters, ".", and 3
                ' decimal characters. For example, "00001234" and "500" are passed as
                ' "00001234.500". col5 is built from a single 8-character field at 3268 with the
                ' "3" argument.
                dr(1) = gen.FormatNumber(Trim(Mid(line, 3254, 8)) & "." & Trim(Mid(line, 3262, 3)), "1")
                dr(2) = Trim(Mid(line, 3265, 3))
                dr(3) = gen.FormatNumber(Trim(Mid(line, 3278, 8)) & "." & Trim(Mid(line, 3286, 3)), "1")
                dr(4) = Trim(Mid(line, 3289, 3))
                dr(5) = gen.FormatNumber(Trim(Mid(line, 3268, 8)), "3")
                dr(6) = Trim(Mid(line, 3276, 2))
                dr(7) = Trim(Mid(line, 36, 5))
                dr(8) = Trim(Mid(line, 41, 5))
                dr(9) = Trim(Mid(line, 46, 5))
                dr(10) = Trim(Mid(line, 51, 4))
                ' Four party blocks of 791 characters each, starting at 55, 881, 1672 and 2463.
                ' Each block holds a 70-character field, a 17-character ID, a 6-character branch,
                ' a 512-character address (sent to cols 69-72), a 70-character field, three
                ' 35-character lines, 9 characters and 2 characters. Each value has "N/A" removed
                ' and is trimmed.
                dr(11) = Trim(Mid(line, 55, 70).Replace("N/A", ""))
                dr(12) = Trim(Mid(line, 125, 17).Replace("N/A", ""))
                dr(13) = Trim(Mid(line, 142, 6).Replace("N/A", ""))
                dr(69) = Trim(Mid(line, 148, 512).Replace("N/A", ""))
                dr(14) = Trim(Mid(line, 660, 70).Replace("N/A", ""))
                dr(15) = Trim(Mid(line, 730, 35).Replace("N/A", ""))
                dr(16) = Trim(Mid(line, 765, 35).Replace("N/A", ""))
                dr(17) = Trim(Mid(line, 800, 35).Replace("N/A", ""))
                dr(18) = Trim(Mid(line, 835, 9).Replace("N/A", ""))
                dr(19) = Trim(Mid(line, 844, 2).Replace("N/A", ""))
                dr(20) = Trim(Mid(line, 881, 70).Replace("N/A", ""))
                dr(21) = Trim(Mid(line, 951, 17).Replace("N/A", ""))
                dr(22) = Trim(Mid(line, 968, 6).Replace("N/A", ""))
                dr(70) = Trim(Mid(line, 974, 512).Replace("N/A", ""))
                dr(23) = Trim(Mid(line, 1486, 70).Replace("N/A", ""))
                dr(24) = Trim(Mid(line, 1556, 35).Replace("N/A", ""))
                dr(25) = Trim(Mid(line, 1591, 35).Replace("N/A", ""))
                dr(26) = Trim(Mid(line, 1626, 35).Replace("N/A", ""))
                dr(27) = Trim(Mid(line, 1661, 9).Replace("N/A", ""))
                dr(28) = Trim(Mid(line, 1670, 2).Replace("N/A", ""))
                dr(29) = Trim(Mid(line, 1672, 70).Replace("N/A", ""))
                dr(30) = Trim(Mid(line, 1742, 17).Replace("N/A", ""))
                dr(31) = Trim(Mid(line, 1759, 6).Replace("N/A", ""))
                dr(71) = Trim(Mid(line, 1765, 512).Replace("N/A", ""))
                dr(32) = Trim(Mid(line, 2277, 70).Replace("N/A", ""))
                dr(33) = Trim(Mid(line, 2347, 35).Replace("N/A", ""))
                dr(34) = Trim(Mid(line, 2382, 35).Replace("N/A", ""))
                dr(35) = Trim(Mid(line, 2417, 35).Replace("N/A", ""))
                dr(36) = Trim(Mid(line, 2452, 9).Replace("N/A", ""))
                dr(37) = Trim(Mid(line, 2461, 2).Replace("N/A", ""))
                dr(38) = Trim(Mid(line, 2463, 70).Replace("N/A", ""))
                dr(39) = Trim(Mid(line, 2533, 17).Replace("N/A", ""))
                dr(40) = Trim(Mid(line, 2550, 6).Replace("N/A", ""))
                dr(72) = Trim(Mid(line, 2556, 512).Replace("N/A", ""))
                dr(41) = Trim(Mid(line, 3068, 70).Replace("N/A", ""))
                dr(42) = Trim(Mid(line, 3138, 35).Replace("N/A", ""))
                dr(43) = Trim(Mid(line, 3173, 35).Replace("N/A", ""))
                dr(44) = Trim(Mid(line, 3208, 35).Replace("N/A", ""))
                dr(45) = Trim(Mid(line, 3243, 9).Replace("N/A", ""))
                dr(46) = Trim(Mid(line, 3252, 2).Replace("N/A", ""))
                ' col47 takes the extra 35 characters (846-880) between the first and second party
                ' blocks, which is why the second block starts at 881 instead of 846.
                dr(47) = Trim(Mid(line, 846, 35).Replace("N/A", ""))

                ' col48 covers 3292-3803 and col49 covers 3806-4317, with the 2-character col50 at
                ' 3804-3805 between them.
                dr(48) = Trim(Mid(line, 3292, 512).Replace("N/A", ""))
                dr(49) = Trim(Mid(line, 3806, 512).Replace("N/A", ""))
                dr(50) = Trim(Mid(line, 3804, 2))

                dr(51) = Trim(Mid(line, 4318, 1))
                dr(52) = Trim(Mid(line, 4319, 4))
                ' Same rule as the 34-character container line: a blank or "0" col52 gives col51 a
                ' default of "1" when blank, and any other col52 forces col51 to "2".
                If Trim(dr(52)) = "" Or Trim(dr(52)) = "0" Then
                    If Trim(dr(51)) = "" Then dr(51) = "1"
                Else
                    dr(51) = "2"
                End If

                dr(53) = Trim(Mid(line, 4323, 4))
                ' Seven amount groups of 19 characters each (14 integer, 2 decimal, 3 currency),
                ' starting at 4327, 4346 and so on up to 4441. The last currency ends at 4459,
                ' leaving char 4460 for col68.
                dr(54) = gen.FormatNumber(Trim(Mid(line, 4327, 14)) & "." & Trim(Mid(line, 4341, 2)), "1")
                dr(55) = Trim(Mid(line, 4343, 3))
                dr(56) = gen.FormatNumber(Trim(Mid(line, 4346, 14)) & "." & Trim(Mid(line, 4360, 2)), "1")
                dr(57) = Trim(Mid(line, 4362, 3))
                dr(58) = gen.FormatNumber(Trim(Mid(line, 4365, 14)) & "." & Trim(Mid(line, 4379, 2)), "1")
                dr(59) = Trim(Mid(line, 4381, 3))
                dr(60) = gen.FormatNumber(Trim(Mid(line, 4384, 14)) & "." & Trim(Mid(line, 4398, 2)), "1")
                dr(61) = Trim(Mid(line, 4400, 3))
                dr(62) = gen.FormatNumber(Trim(Mid(line, 4403, 14)) & "." & Trim(Mid(line, 4417, 2)), "1")
                dr(63) = Trim(Mid(line, 4419, 3))
                dr(64) = gen.FormatNumber(Trim(Mid(line, 4422, 14)) & "." & Trim(Mid(line, 4436, 2)), "1")
                dr(65) = Trim(Mid(line, 4438, 3))
                dr(66) = gen.FormatNumber(Trim(Mid(line, 4441, 14)) & "." & Trim(Mid(line, 4455, 2)), "1")
                dr(67) = Trim(Mid(line, 4457, 3))
                dr(68) = Trim(Mid(line, 4460, 1))
                dts.Rows.Add(dr)
            ElseIf Len(line) = 157 Then
                SqlConn = Conn.OpenConnection(StrConn)
                If Conn.SelectData("Select * from shipagent Where tax_id = '" & Trim(Mid(line, 31, 17)).Replace("'", "''") & "'", "ship", SqlConn) <= 0 Then
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & Trim(Mid(line, 31, 17)).Replace("'", "''") & "','" & Trim(Mid(line, 31, 17)).Replace("'", "''") & "','" & Trim(Mid(line, 31, 17)).Replace("'", "''") & "','000000')", SqlConn)
                End If
                If Conn.SelectData("Select * from shipagent Where tax_id = '" & Trim(Mid(line, 48, 17)).Replace("'", "''") & "'", "ship", SqlConn) <= 0 Then
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & Trim(Mid(line, 48, 17)).Replace("'", "''") & "','" & Trim(Mid(line, 48, 17)).Replace("'", "''") & "','" & Trim(Mid(line, 48, 17)).Replace("'", "''") & "','000000')", SqlConn)
                End If
                Conn.CloseConnection(SqlConn)
                SetgridHeaderStyle(dghead)
                dr = dtt.NewRow
                dr(0) = Trim(Mid(line, 100, 17))
                SqlConn = Conn.OpenConnection(StrConn)
                If Conn.SelectData("Select * from callsign Where callsign = '" & Trim((Mid(line, 65, 35))).Replace("'", "''") & "'", "callsign", SqlConn) > 0 Then
                    dr(1) = Trim((Mid(line, 65, 35)))
                Else
                    ' Unlike layout A, this message does not name the missing callsign.
                    MsgBox("Callsign ไม่มีอยู่ใน Master Callsign")
                    dr(1) = ""
                End If
                Conn.CloseConnection(SqlConn)
                ' Unlike layout A, col2 and col4 keep the untrimmed 17 characters.
                dr(2) = Mid(line, 14, 17)
                dr(3) = ""
                SqlConn = Conn.OpenConnection(StrConn)
                ' In this layout the branch in col5 and col7 comes from the stored
                ' shipagent_branch, not from the file. '000000' is used when the agent has just
                ' been inserted.
                ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" & Mid(line, 31, 17).Replace("'", "''") & "'", "ship", SqlConn)
                dt = ds.Tables("ship")
                If dt.Rows.Count = 0 Then
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & Trim(Mid(line, 31, 17)).Replace("'", "''") & "','" & Trim(Mid(line, 31, 17)).Replace("'", "''") & "','" & Trim(Mid(line, 31, 17)).Replace("'", "''") & "','000000')", SqlConn)
                    dr(4) = Mid(line, 31, 17)
                    dr(5) = "000000"
                Else
                    dr(4) = Mid(line, 31, 17)
                    dr(5) = dt.Rows(0).Item("shipagent_branch").ToString
                End If
                Conn.CloseConnection(SqlConn)
                SqlConn = Conn.OpenConnection(StrConn)
                ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" & Mid(line, 48, 17).Replace("'", "''") & "'", "ship", SqlConn)
                dt = ds.Tables("ship")
                If dt.Rows.Count = 0 Then
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & Trim(Mid(line, 48, 17)).Replace("'", "''") & "','" & Trim(Mid(line, 48, 17)).Replace("'", "''") & "','" & Trim(Mid(line, 48, 17)).Replace("'", "''") & "','000000')", SqlConn)
                    dr(6) = Trim(Mid(line, 48, 17))
                    dr(7) = "000000"
                Else
                    dr(6) = Trim(Mid(line, 48, 17))
                    dr(7) = dt.Rows(0).Item("shipagent_branch").ToString
                End If
                Conn.CloseConnection(SqlConn)
                YY = Mid(line, 117, 4)
                MM = Mid(line, 121, 2)
                DD = Mid(line, 123, 2)
                dr(8) = YY & "-" & MM & "-" & DD & " 00:00:00"
                dr(9) = XmlUserID
                dr(10) = ""
                ' col11 and col12 get fixed literals here instead of the stored agent codes that
                ' layout A writes.
                dr(11) = "shipagent"
                dr(12) = "agent"
                dtt.Rows.Add(dr)
            ElseIf Len(line) = 3514 Then
                BLCount = BLCount + 1
                Count_Cont = 0
                dr = dts.NewRow
                dr(0) = Trim(Mid(line, 14, 35))
                CurBLNo = Trim(Mid(line, 14, 35))
                ' When all 11 characters of the amount are blank, both the value and its unit stay
                ' empty. Otherwise 8 characters, ".", and 3 characters are passed untrimmed to
                ' gen.FormatNumber.
                If Trim(Mid(line, 2316, 11)) = "" Then
                    dr(1) = ""
                    dr(2) = ""
                Else
                    dr(1) = gen.FormatNumber(Mid(line, 2316, 8) & "." & Mid(line, 2324, 3), "1")
                    dr(2) = Trim(Mid(line, 2327, 3))
                End If
                If Trim(Mid(line, 2341, 11)) = "" Then
                    dr(3) = ""
                    dr(4) = ""
                Else
                    dr(3) = gen.FormatNumber(Mid(line, 2341, 8) & "." & Mid(line, 2349, 3), "1")
                    dr(4) = Mid(line, 2352, 3)
                End If
                ' col5 keeps the raw 8 characters and is not passed through gen.FormatNumber,
                ' unlike the 4460 layout.
                dr(5) = Mid(line, 2330, 8)
                dr(6) = Trim(Mid(line, 2338, 3))
                dr(7) = Trim(Mid(line, 49, 5))
                dr(8) = Trim(Mid(line, 54, 5))
                dr(9) = Trim(Mid(line, 59, 5))
                dr(10) = Trim(Mid(line, 64, 4))
                ' Party blocks of 750 characters start at 68, 818 and 1568. Each holds 70
                ' characters, a 17-character ID, a 512-character address, four 35-character lines,
                ' 9 characters and 2 characters. The third block stops after its 9-character
                ' field, at 2315. Most of these values are not trimmed.
                dr(11) = Mid(line, 68, 70).Replace("N/A", "")
                dr(12) = Mid(line, 138, 17).Replace("N/A", "")
                dr(13) = ""
                dr(69) = Trim(Mid(line, 155, 512).Replace("N/A", ""))
                dr(14) = Mid(line, 667, 35).Replace("N/A", "")
                dr(15) = Mid(line, 702, 35).Replace("N/A", "")
                dr(16) = Mid(line, 737, 35).Replace("N/A", "")
                dr(17) = Mid(line, 772, 35).Replace("N/A", "")
                dr(18) = Mid(line, 807, 9).Replace("N/A", "")
                dr(19) = Trim(Mid(line, 816, 2).Replace("N/A", ""))
                dr(20) = Mid(line, 818, 70).Replace("N/A", "")
                dr(21) = Mid(line, 888, 17).Replace("N/A", "")
                dr(22) = ""
                dr(70) = Trim(Mid(line, 905, 512).Replace("N/A", ""))
                dr(23) = Mid(line, 1417, 35).Replace("N/A", "")
                dr(24) = Mid(line, 1452, 35).Replace("N/A", "")
                dr(25) = Mid(line, 1487, 35).Replace("N/A", "")
                dr(26) = Mid(line, 1522, 35).Replace("N/A", "")
                dr(27) = Mid(line, 1557, 9).Replace("N/A", "")
                dr(28) = Trim(Mid(line, 1566, 2).Replace("N/A", ""))
                dr(29) = Mid(line, 1568, 70).Replace("N/A", "")
                dr(30) = Mid(line, 1638, 17).Replace("N/A", "")
                dr(31) = ""
                dr(71) = Trim(Mid(line, 1655, 512).Replace("N/A", ""))
                dr(32) = Mid(line, 2167, 35).Replace("N/A", "")
                dr(33) = Mid(line, 2202, 35).Replace("N/A", "")
                dr(34) = Mid(line, 2237, 35).Replace("N/A", "")
                dr(35) = Mid(line, 2272, 35).Replace("N/A", "")
                dr(36) = Mid(line, 2307, 9).Replace("N/A", "")
                ' This layout has no fourth party block, so cols 37-47 and 72 are set to blank.
                ' Rows from both BL layouts then share the same columns.
                dr(37) = ""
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
                dr(47) = ""
                dr(48) = Mid(line, 2355, 512).Replace("N/A", "")
                dr(49) = Mid(line, 2867, 512).Replace("N/A", "")
                dr(50) = Trim(Mid(line, 3379, 2))
                ' cols 51-53 are not read from this layout and are left blank.
                dr(51) = ""
                dr(52) = ""
                dr(53) = ""
                ' Seven amount groups of 19 characters start at 3381. A group whose 16 numeric
                ' characters are blank leaves both its amount and its currency empty. The last
                ' group ends at 3513, and char 3514 goes to col68.
                If Trim(Mid(line, 3381, 16)) = "" Then
                    dr(54) = ""
                    dr(55) = ""
                Else
                    dr(54) = gen.FormatNumber(Mid(line, 3381, 14) & "." & Mid(line, 3395, 2), "1")
                    dr(55) = Trim(Mid(line, 3397, 3))
                End If
                If Trim(Mid(line, 3400, 16)) = "" Then
                    dr(56) = ""
                    dr(57) = ""
                Else
                    dr(56) = gen.FormatNumber(Mid(line, 3400, 14) & "." & Mid(line, 3414, 2), "1")
                    dr(57) = Trim(Mid(line, 3416, 3))
                End If
                If Trim(Mid(line, 3419, 16)) = "" Then
                    dr(58) = ""
                    dr(59) = ""
                Else
                    dr(58) = gen.FormatNumber(Mid(line, 3419, 14) & "." & Mid(line, 3433, 2), "1")
                    dr(59) = Trim(Mid(line, 3435, 3))
                End If
                If Trim(Mid(line, 3438, 16)) = "" Then
                    dr(60) = ""
                    dr(61) = ""
                Else
                    dr(60) = gen.FormatNumber(Mid(line, 3438, 14) & "." & Mid(line, 3452, 2), "1")
                    dr(61) = Trim(Mid(line, 3454, 3))
                End If
                If Trim(Mid(line, 3457, 16)) = "" Then
                    dr(62) = ""
                    dr(63) = ""
                Else
                    dr(62) = gen.FormatNumber(Mid(line, 3457, 14) & "." & Mid(line, 3471, 2), "1")
                    dr(63) = Trim(Mid(line, 3473, 3))
                End If
                If Trim(Mid(line, 3476, 16)) = "" Then
                    dr(64) = ""
                    dr(65) = ""
                Else
                    dr(64) = gen.FormatNumber(Mid(line, 3476, 14) & "." & Mid(line, 3490, 2), "1")
                    dr(65) = Trim(Mid(line, 3492, 3))
                End If
                If Trim(Mid(line, 3495, 16)) = "" Then
                    dr(66) = ""
                    dr(67) = ""
                Else
                    dr(66) = gen.FormatNumber(Mid(line, 3495, 14) & "." & Mid(line, 3509, 2), "1")
                    dr(67) = Trim(Mid(line, 3511, 3))
                End If
                dr(68) = Trim(Mid(line, 3514, 1))
                dts.Rows.Add(dr)
            Else
                MsgBox("Import File Not Match in Layout !!! : บรรทัดที่ " & Count.ToString & " ขนาดตัวอักษร = " & Len(line).ToString)
                ' Leaving here means the tables built so far are never bound to the grids. Any
                ' shipagent rows already inserted for earlier header lines stay in the database.
                emtryGrid()
                Exit Sub
            End If
        Next
        dghead.DataSource = dtt
        ' Only these three header columns are explicitly made editable after binding.
        dghead.Columns(0).ReadOnly = False
        dghead.Columns(2).ReadOnly = False
        dghead.Columns(8).ReadOnly = False
        dgdetail.DataSource = dts
        dgsdetail.DataSource = dt_container
        ' BLCount counts BL lines of either layout.
        lbDet.Text = BLCount.ToString & " BL No.(s)"
    End Sub
End Class
