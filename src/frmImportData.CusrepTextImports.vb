' Two importers turn a customs report file into two grid tables: a header table with 14 string
' columns and a detail table with 13. ImportCusrep reads fixed-width text and picks a record
' layout from each line's length: 299 or 234 characters for a header, 101 or 97 for a detail.
' ImportCusrep_edi reads one record per line and builds both a header row and a detail row from
' it. Both importers first take the user id from the profile row with flag '1' and check callsigns
' against the callsign table. They then bind the tables to dghead and dgdetail. The form-level
' SqlConn, ds and dt are reused by every step, and each lookup opens and closes the connection
' around its own query.
Imports ZenneLin.modGParam
Imports System.Data.SqlClient
Imports System.IO
Partial Public Class frmImportData
    Inherits System.Windows.Forms.Form

    Private Sub ImportCusrep(ByVal path As String)
        Dim ar_line() As String
        Dim line As String
        ' Code page 874 keeps the Thai text readable. CRLF and LF become CR and the text is split
        ' on CR, so lines carry no terminator, which the length checks rely on. CR, CRLF and LF
        ' line breaks are all accepted.
        Dim lines As String = My.Computer.FileSystem.ReadAllText(path, System.Text.Encoding.GetEncoding(874)).Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)

        Dim t_head As DataTable
        Dim t_detail As DataTable
        Dim r_head As DataRow
        Dim r_detail As DataRow
        ' A trailing line break leaves an empty last element, and the blank-line check below ends
        ' the loop there.
        ar_line = lines.Split(Chr(13))
        Dim str_second As String = ""
        Dim str_day As String = ""
        Dim str_month As String = ""
        Dim str_year As String = ""
        Dim str_clock As String = ""
        Dim str_time As String = ""
        Dim userid As String = ""
        '//Read ค่าไว้เก็บก่อน เพื่อขึ้น Grid ว่าเป็นไฟล์ไหน เวลาไหน
        SqlConn = Conn.OpenConnection(StrConn)
        ds = Conn.SelectDataset("Select * from profile Where flag = '1'", "profile", SqlConn)
        Conn.CloseConnection(SqlConn)
        dt = ds.Tables("profile")
        ' At least one profile row with flag '1' must exist, because Rows(0) is read without a
        ' count check; this id fills header column 13 for every row.
        userid = dt.Rows(0)("xml_user_id").ToString
        '// End Read
        t_head = New DataTable("HCUSREP")
        t_head.Columns.Add("col1", GetType(System.String))
        t_head.Columns.Add("col2", GetType(System.String))
        t_head.Columns.Add("col3", GetType(System.String))
        t_head.Columns.Add("col4", GetType(System.String))
        t_head.Columns.Add("col5", GetType(System.String))
        t_head.Columns.Add("col6", GetType(System.String))
        t_head.Columns.Add("col7", GetType(System.String))
        t_head.Columns.Add("col8", GetType(System.String))
        t_head.Columns.Add("col9", GetType(System.String))
        t_head.Columns.Add("col10", GetType(System.String))
        t_head.Columns.Add("col11", GetType(System.String))
        t_head.Columns.Add("col12", GetType(System.String))
        t_head.Columns.Add("col13", GetType(System.String))
        t_head.Columns.Add("col14", GetType(System.String))
        t_detail = New DataTable("DCUSREP")
        t_detail.Columns.Add("col1", GetType(System.String))
        t_detail.Columns.Add("col2", GetType(System.String))
        t_detail.Columns.Add("col3", GetType(System.String))
        t_detail.Columns.Add("col4", GetType(System.String))
        t_detail.Columns.Add("col5", GetType(System.String))
        t_detail.Columns.Add("col6", GetType(System.String))
        t_detail.Columns.Add("col7", GetType(System.String))
        t_detail.Columns.Add("col8", GetType(System.String))
        t_detail.Columns.Add("col9", GetType(System.String))
        t_detail.Columns.Add("col10", GetType(System.String))
        t_detail.Columns.Add("col11", GetType(System.String))
        t_detail.Columns.Add("col12", GetType(System.String))
        t_detail.Columns.Add("col13", GetType(System.String))
        '-------------------

        Conn.CloseConnection(SqlConn)

        ' Header and detail lines may be mixed freely; each line goes to one table or the other
        ' based only on its length.
        For Each line In ar_line
            ' Reading stops at the first blank line, so any records after it are ignored.
            If Trim(line) = "" Then Exit For
            ' In the 299-character header layout the agent tax id is at characters 19-35 and the
            ' callsign at 42-76.
            If Len(line) = 299 Then

                SqlConn = Conn.OpenConnection(StrConn)
                ' A missing ship agent is created using its tax id as code, tax id and company tax
                ' id, with branch "000000".
                If Conn.SelectData("Select * from shipagent Where tax_id = '" & Trim(Mid(line, 19, 17)).Replace("'", "''") & "'", "ship", SqlConn) <= 0 Then
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & Trim(Mid(line, 19, 17)).Replace("'", "''") & "','" & Trim(Mid(line, 19, 17)).Replace("'", "''") & "','" & Trim(Mid(line, 19, 17)).Replace("'", "''") & "','" & "000000" & "')", SqlConn)
                End If
                Conn.CloseConnection(SqlConn)
                SetgridHeaderStyle(dghead)
                '-----------head-----------
                r_head = t_head.NewRow()
                SqlConn = Conn.OpenConnection(StrConn)
                If Conn.SelectData("Select * from callsign Where callsign = '" & Trim(Mid(line, 42, 35)).Replace("'", "''") & "'", "callsign", SqlConn) > 0 Then
                    r_head(0) = Trim(Mid(line, 42, 35))
                Else
                    ' An unknown callsign only shows a message; the row is still added with an
                    ' empty callsign and the import goes on.
                    MsgBox("Callsign ไม่มีอยู่ใน Master Callsign")
                    r_head(0) = ""
                End If
                Conn.CloseConnection(SqlConn)

                r_head(1) = Trim(Mid(line, 15, 2))   'บริษัท
                SqlConn = Conn.OpenConnection(StrConn)
                ' After the insert above, this lookup normally finds the agent, so column 2 gets
                ' the trimmed tax id either way.
                If Conn.SelectData("Select * from shipagent Where tax_id = '" & Trim(Mid(line, 19, 17)).Replace("'", "''") & "'", "shipagent", SqlConn) > 0 Then
                    r_head(2) = Trim(Mid(line, 19, 17))
                Else
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & Trim(Mid(line, 19, 17)).Replace("'", "''") & "','" & Trim(Mid(line, 19, 17)).Replace("'", "''") & "','" & Trim(Mid(line, 19, 17)).Replace("'", "''") & "','" & "000000" & "')", SqlConn)
                    r_head(2) = Trim(Mid(line, 19, 17))
                End If
                Conn.CloseConnection(SqlConn)
                r_head(3) = Trim(Mid(line, 36, 6))  'Voy สาขา
                r_head(4) = Trim(Mid(line, 14, 1))  'ประเภท
                r_head(5) = Trim(Mid(line, 17, 2))  '‘มาจาก(Ori)
                r_head(6) = Trim(Mid(line, 77, 35)) 'Attn
                r_head(7) = Trim(Mid(line, 112, 70))    'Note
                r_head(8) = Trim(Mid(line, 182, 2))     'สกุลเงิน
                ' Weight is taken whole from characters 237-254 with format code "3", instead of
                ' being joined from separate integer and decimal parts.
                r_head(9) = gen.FormatNumber(Trim(Mid(line, 237, 18)), "3")  'ค่าน้ำหนัก
                ' The integer part is in characters 209-219 and the decimals in 220-222; for
                ' example "12" and "500" are passed on as "12.500" with format code "1".
                r_head(10) = gen.FormatNumber(Trim(Mid(line, 209, 11)) & "." & Trim(Mid(line, 220, 3)), "1") 'ค่าหีบห่อ
                r_head(11) = gen.FormatNumber(Trim(Mid(line, 223, 11)) & "." & Trim(Mid(line, 234, 3)), "1")  'ค่า CBM
                r_head(12) = Trim(Mid(line, 255, 10))   'วันที่มาถึง
                r_head(13) = userid
                t_head.Rows.Add(r_head)
            ElseIf Len(line) = 101 Then
                r_detail = t_detail.NewRow()
                r_detail(0) = Trim(Mid(line, 6, 17))
                r_detail(1) = Trim(Mid(line, 1, 5))
                str_year = Mid(line, 23, 4)
                str_month = Mid(line, 27, 2)
                str_day = Mid(line, 29, 2)
                ' The 8-character time may contain colons; with them removed, both "12:30:45" and
                ' "123045" give "12:30:45".
                str_time = Mid(line, 31, 8)
                str_time = Replace(str_time, ":", "")
                str_clock = Mid(str_time, 1, 2) & ":" & Mid(str_time, 3, 2) & ":" & Mid(str_time, 5, 2)
                ' The date pieces come from characters 23-26 (year), 27-28 (month) and 29-30
                ' (day), giving "yyyy-mm-dd hh:mm:ss".
                r_detail(2) = str_year & "-" & str_month & "-" & str_day & " " & str_clock

                r_detail(3) = Trim(Mid(line, 55, 5))
                r_detail(4) = Trim(Mid(line, 60, 5))
                r_detail(5) = Trim(Mid(line, 65, 5))
                ' A blank dimension is stored as "0", so the width, length and height columns
                ' never hold empty text.
                If Trim(Mid(line, 70, 5)) = "" Then
                    r_detail(6) = "0"
                Else
                    r_detail(6) = Trim(Mid(line, 70, 5))  'กว้าง
                End If

                If Trim(Mid(line, 75, 5)) = "" Then
                    r_detail(7) = "0"
                Else
                    r_detail(7) = Trim(Mid(line, 75, 5))  'ยาว
                End If
                If Trim(Mid(line, 80, 5)) = "" Then
                    r_detail(8) = "0"
                Else
                    r_detail(8) = Trim(Mid(line, 80, 5))  'สูง
                End If

                ' Character 85 is skipped; the integer part is in 86-93 and the decimals in 94-96.
                r_detail(9) = gen.FormatNumber(Trim(Mid(line, 86, 8)) & "." & Trim(Mid(line, 94, 3)), "1")  'ค่าน้ำหนัก=94+3  
                r_detail(10) = Trim(Mid(line, 97, 3))  'ชนิดสินค้า
                r_detail(11) = Trim(Mid(line, 100, 1))  'ชนิดน้ำหนัก
                ' Character 101 is the last position in this layout.
                r_detail(12) = Trim(Mid(line, 101, 1))  'ชนิดเช็ค(Check)
                t_detail.Rows.Add(r_detail)
            ElseIf Len(line) = 234 Then

                SqlConn = Conn.OpenConnection(StrConn)
                If Conn.SelectData("Select * from shipagent Where tax_id = '" & Trim(Mid(line, 20, 17)).Replace("'", "''") & "'", "ship", SqlConn) <= 0 Then
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & Trim(Mid(line, 20, 17)).Replace("'", "''") & "','" & Trim(Mid(line, 20, 17)).Replace("'", "''") & "','" & Trim(Mid(line, 20, 17)).Replace("'", "''") & "','" & "000000" & "')", SqlConn)
                End If
                Conn.CloseConnection(SqlConn)
                SetgridHeaderStyle(dghead)
                '--------------------
                r_head = t_head.NewRow()
                SqlConn = Conn.OpenConnection(StrConn)
                If Conn.SelectData("Select * from callsign Where callsign = '" & Trim(Mid(line, 37, 35)).Replace("'", "''") & "'", "callsign", SqlConn) > 0 Then
                    r_head(0) = Trim(Mid(line, 37, 35))
                Else
                    MsgBox("Callsign ไม่มีอยู่ใน Master Callsign")
                    r_head(0) = ""
                End If
                Conn.CloseConnection(SqlConn)
                ' Several fields in this layout are not trimmed, so their padding spaces stay in
                ' the grid.
                r_head(1) = Mid(line, 16, 2)
                If Conn.SelectData("Select * from shipagent Where tax_id = '" & Trim(Mid(line, 20, 17)).Replace("'", "''") & "'", "shipagent", SqlConn) > 0 Then
                    r_head(2) = Trim(Mid(line, 20, 17))
                Else
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & Trim(Mid(line, 20, 17)).Replace("'", "''") & "','" & Trim(Mid(line, 20, 17)).Replace("'", "''") & "','" & Trim(Mid(line, 20, 17)).Replace("'", "''") & "','" & "000000" & "')", SqlConn)
                    r_head(2) = Trim(Mid(line, 20, 17))
                End If

                r_head(3) = ""  'Voy สาขา
                r_head(4) = Trim(Mid(line, 14, 2))  'ประเภท
                r_head(5) = Mid(line, 18, 2)  'ออก By
                r_head(6) = Trim(Mid(line, 72, 35)) 'Attn
                r_head(7) = Mid(line, 107, 35)    'Note
                r_head(8) = Mid(line, 167, 2)   'สกุลเงิน
                ' Weight, package and CBM each join an 8-character integer part to a 3-character
                ' decimal part: weight from 191/199, package from 169/177 and CBM from 180/188.
                r_head(9) = gen.FormatNumber(Mid(line, 191, 8) & "." & Mid(line, 199, 3), "1")  'ค่าน้ำหนัก
                r_head(10) = gen.FormatNumber(Mid(line, 169, 8) & "." & Mid(line, 177, 3), "1") 'ค่าหีบห่อ 
                r_head(11) = gen.FormatNumber(Mid(line, 180, 8) & "." & Mid(line, 188, 3), "1") 'ค่า CBM
                r_head(12) = ""   'วันที่มาถึง
                r_head(13) = userid
                t_head.Rows.Add(r_head)
            ElseIf Len(line) = 97 Then
                r_detail = t_detail.NewRow()
                r_detail(0) = Trim(Mid(line, 19, 17))
                r_detail(1) = Mid(line, 14, 5)
                str_year = Mid(line, 36, 4)
                str_month = Mid(line, 40, 2)

                str_day = Mid(line, 42, 2)
                str_clock = Mid(line, 44, 2)
                str_time = Mid(line, 46, 2)
                str_second = Mid(line, 48, 2)
                ' Here the date and time are read as six separate fields. str_clock, str_time and
                ' str_second hold the three 2-character time parts, giving "yyyy-mm-dd hh:mm:ss".
                r_detail(2) = str_year & "-" & str_month & "-" & str_day & " " & str_clock & ":" & str_time & ":" & str_second

                ' This layout has no values for detail columns 3 and 5.
                r_detail(3) = ""
                r_detail(4) = Trim(Mid(line, 60, 5))
                r_detail(5) = ""
                If Trim(Mid(line, 65, 5)) = "" Then
                    r_detail(6) = "0"
                Else
                    r_detail(6) = Trim(Mid(line, 65, 5))  'กว้าง
                End If

                If Trim(Mid(line, 70, 5)) = "" Then
                    r_detail(7) = "0"
                Else
                    r_detail(7) = Trim(Mid(line, 70, 5))  'ยาว
                End If
                ' Height here is 6 characters wide (75-80), unlike the 5-character width and
                ' length.
                If Trim(Mid(line, 75, 6)) = "" Then
                    r_detail(8) = "0"
                Else
                    r_detail(8) = Trim(Mid(line, 75, 6))  'สูง
                End If
                ' The integer part is in characters 81-88 and the decimals in 89-91.
                r_detail(9) = gen.FormatNumber((Trim(Mid(line, 81, 8)) & "." & Trim(Mid(line, 89, 3))), "1")   'ค่าน้ำหนัก
                r_detail(10) = Trim(Mid(line, 92, 3))  'ชนิดสินค้า
                r_detail(11) = Trim(Mid(line, 95, 2))  'ชนิดน้ำหนัก
                ' Character 97 is the last position in this layout.
                r_detail(12) = Trim(Mid(line, 97, 1))  'ชนิดเช็ค(Check)

                t_detail.Rows.Add(r_detail)
            Else
                ' Any other line length stops the whole import before the tables are bound, so
                ' rows already parsed are never shown.
                MsgBox("Import File Not Match in Layout !!!")
                emtryGrid()
                Exit Sub
            End If

        Next
        ' Only header column 3 and detail columns 0, 2 and 3 are made editable here; the other
        ' columns keep the grid's own settings.
        dghead.DataSource = t_head
        dghead.Columns(3).ReadOnly = False
        dgdetail.DataSource = t_detail
        dgdetail.Columns(0).ReadOnly = False
        dgdetail.Columns(2).ReadOnly = False
        dgdetail.Columns(3).ReadOnly = False
        ' The label is fixed at "1 Port" and does not depend on how many rows were read.
        lbDet.Text = "1 Port"
    End Sub

    Private Sub ImportCusrep_edi(ByVal path As String)
        Dim t_head As DataTable
        Dim t_detail As DataTable
        Dim r_head As DataRow
        Dim r_detail As DataRow
        Dim oFile As FileInfo
        Dim oReader As StreamReader
        Dim oWriter As StreamWriter
        Dim lFileNo As Short
        Dim spath As String
        Dim sFileName As String
        Dim slinebuffer As String
        Dim slinebuffermemo As String
        Dim oWriteFile As New Cls_WriteFile
        Dim str_date As String = ""
        Dim str_time As String = ""
        Dim str_count As String
        Dim str_cusrep As Integer = 0
        Dim str_ex As String = ""
        Dim str_voy_flight As String = ""
        Dim str_voy_year As String = ""
        Dim userid As String = ""
        '//Read ค่าไว้เก็บก่อน เพื่อขึ้น Grid ว่าเป็นไฟล์ไหน เวลาไหน
        SqlConn = Conn.OpenConnection(StrConn)
        ds = Conn.SelectDataset("Select * from profile Where flag = '1'", "profile", SqlConn)
        Conn.CloseConnection(SqlConn)
        dt = ds.Tables("profile")
        userid = dt.Rows(0)("xml_user_id").ToString
        '// End Read

        '---------------
        '//Defind Grid
        t_head = New DataTable("HCUSREP")
        t_head.Columns.Add("col1", GetType(System.String))
        t_head.Columns.Add("col2", GetType(System.String))
        t_head.Columns.Add("col3", GetType(System.String))
        t_head.Columns.Add("col4", GetType(System.String))
        t_head.Columns.Add("col5", GetType(System.String))
        t_head.Columns.Add("col6", GetType(System.String))
        t_head.Columns.Add("col7", GetType(System.String))
        t_head.Columns.Add("col8", GetType(System.String))
        t_head.Columns.Add("col9", GetType(System.String))
        t_head.Columns.Add("col10", GetType(System.String))
        t_head.Columns.Add("col11", GetType(System.String))
        t_head.Columns.Add("col12", GetType(System.String))
        t_head.Columns.Add("col13", GetType(System.String))
        t_head.Columns.Add("col14", GetType(System.String))
        '//------------------
        t_detail = New DataTable("DCUSREP")
        t_detail.Columns.Add("col1", GetType(System.String))
        t_detail.Columns.Add("col2", GetType(System.String))
        t_detail.Columns.Add("col3", GetType(System.String))
        t_detail.Columns.Add("col4", GetType(System.String))
        t_detail.Columns.Add("col5", GetType(System.String))
        t_detail.Columns.Add("col6", GetType(System.String))
        t_detail.Columns.Add("col7", GetType(System.String))
        t_detail.Columns.Add("col8", GetType(System.String))
        t_detail.Columns.Add("col9", GetType(System.String))
        t_detail.Columns.Add("col10", GetType(System.String))
        t_detail.Columns.Add("col11", GetType(System.String))
        t_detail.Columns.Add("col12", GetType(System.String))
        t_detail.Columns.Add("col13", GetType(System.String))
        ' Counts the records read; the final label shows this count.
        Dim i As Integer = 0

        ' If the file does not exist, the empty tables are still bound and the label shows "0
        ' Port".
        If System.IO.File.Exists(path) Then
            lFileNo = FreeFile()
            ' Uses the Visual Basic file-number functions; LineInput returns one line at a time
            ' without its line break.
            FileOpen(lFileNo, path, OpenMode.Input, OpenAccess.Read)
            Try
            While Not EOF(lFileNo)
                slinebuffer = LineInput(lFileNo)
                ' Reading stops at the first blank line.
                If Trim(slinebuffer) = "" Then Exit While
                i = i + 1
                '--------------------
                r_head = t_head.NewRow()

                SqlConn = Conn.OpenConnection(StrConn)
                ' The callsign is in characters 25-31, and the message names the callsign that was
                ' not found.
                If Conn.SelectData("Select * from callsign Where callsign = '" & Trim(Mid(slinebuffer, 25, 7)).Replace("'", "''") & "'", "callsign", SqlConn) > 0 Then
                    r_head(0) = Trim(Mid(slinebuffer, 25, 7))
                Else
                    MsgBox("Callsign = " & Trim(Mid(slinebuffer, 25, 7)) & " ไม่มีอยู่ใน Master Callsign")
                    r_head(0) = ""
                End If
                Conn.CloseConnection(SqlConn)
                r_head(1) = Mid(slinebuffer, 225, 2)
                SqlConn = Conn.OpenConnection(StrConn)
                ' The agent is found by the untrimmed code in characters 2-14; this importer
                ' inserts nothing, so an unknown code leaves the tax id and branch empty.
                ds = Conn.SelectDataset("Select * from shipagent Where shipagent_code = '" & Mid(slinebuffer, 2, 13).Replace("'", "''") & "'", "ship", SqlConn)
                dt = ds.Tables("ship")
                If dt.Rows.Count = 0 Then
                    r_head(2) = ""
                    r_head(3) = ""
                Else
                    r_head(2) = dt.Rows(0)("tax_id").ToString
                    r_head(3) = dt.Rows(0)("shipagent_branch").ToString
                End If
                Conn.CloseConnection(SqlConn)

                r_head(4) = Mid(slinebuffer, 1, 1)
                r_head(5) = ""
                r_head(6) = Mid(slinebuffer, 50, 35)
                r_head(7) = Mid(slinebuffer, 85, 35)
                r_head(8) = Mid(slinebuffer, 157, 2)
                ' The integer part is in characters 173-184 and the decimals in 185-187; Trim
                ' applies to the joined string.
                r_head(9) = gen.FormatNumber(Trim(Mid(slinebuffer, 173, 12) & "." & Mid(slinebuffer, 185, 3)), "1")
                If (Trim(Mid(slinebuffer, 159, 7))) = "" Then
                    r_head(10) = "0"
                Else
                    ' Package (159-165) and CBM (166-172) pass through CDec, so a non-numeric
                    ' value throws; the Finally block then closes the file and the exception
                    ' leaves the method.
                    r_head(10) = gen.FormatNumber(CDec(Trim(Mid(slinebuffer, 159, 7))), "1")
                End If
                If (Trim(Mid(slinebuffer, 166, 7))) = "" Then
                    r_head(11) = "0"
                Else
                    r_head(11) = gen.FormatNumber(CDec(Trim(Mid(slinebuffer, 166, 7))), "1")
                End If
                r_head(12) = ""
                r_head(13) = userid
                t_head.Rows.Add(r_head)

                '//Detail
                r_detail = t_detail.NewRow()
                ' Each line gives exactly one header row and one detail row, so rows in the two
                ' grids pair up by position.
                r_detail(0) = Trim(Mid(slinebuffer, 15, 10))
                r_detail(1) = Mid(slinebuffer, 145, 5)
                str_date = Mid(slinebuffer, 128, 8)
                str_time = Trim(Mid(slinebuffer, 136, 4))
                ' The time is four digits, hours then minutes, and seconds are always ":00"; for
                ' example "0930" becomes "09:30:00".
                str_time = Mid(str_time, 1, 2) & ":" & Mid(str_time, 3, 2) & ":00"
                ' The date is eight characters in year-month-day order, so it is sliced 4-2-2 into
                ' "yyyy-mm-dd".
                r_detail(2) = Mid(str_date, 1, 4) & "-" & Mid(str_date, 5, 2) & "-" & Mid(str_date, 7, 2) & " " & str_time
                r_detail(3) = ""
                r_detail(4) = Mid(slinebuffer, 152, 5)
                r_detail(5) = ""
                ' Width comes from characters 188-191 and height from 192-196; length is not in
                ' this layout and is set to "0".
                r_detail(6) = Mid(slinebuffer, 188, 4)  'ขนาด กว้าง
                r_detail(7) = "0" 'ขนาด ยาว
                r_detail(8) = Mid(slinebuffer, 192, 5)  'ขนาด สูง

                ' The integer part is in characters 197-208 and the decimals in 209-211.
                r_detail(9) = gen.FormatNumber(Trim(Mid(slinebuffer, 197, 12) & "." & Mid(slinebuffer, 209, 3)), "1")
                r_detail(10) = Mid(slinebuffer, 212, 3)
                ' Columns 11 and 12 are fixed at "2" and "Y" here, while the text layouts read
                ' them from the file.
                r_detail(11) = "2"
                r_detail(12) = "Y"
                t_detail.Rows.Add(r_detail)
            End While
            Finally
            ' The file is closed whether the loop ends normally or through an exception inside
            ' the loop.
            FileClose(lFileNo)
            End Try
        End If
        dghead.DataSource = t_head
        dghead.Columns(3).ReadOnly = False
        dgdetail.DataSource = t_detail
        dgdetail.Columns(0).ReadOnly = False
        dgdetail.Columns(2).ReadOnly = False
        dgdetail.Columns(3).ReadOnly = False
        ' Unlike the text import, the label shows how many records were read.
        lbDet.Text = i.ToString & " Port"
    End Sub


End Class
