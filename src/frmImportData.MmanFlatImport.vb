' Turns a fixed-width manifest text file into three in-memory tables shown in the form's grids:
' header records go to dghead, bill records to dgdetail and container records to dgsdetail. Each
' line's record type is chosen only by its length, and fields are cut out by 1-based character
' positions with Mid. Header lines also write to the database: shipper and agent tax ids not yet
' in shipagent are inserted, and the callsign is checked against the callsign table. Container
' lines must come after the bill line they belong to, because the current bill number and a
' per-bill container counter carry over between loop passes. Reading stops at the first blank
' line, and a line of unknown length ends the import after clearing the grids.
Imports System.IO
Imports System.Text
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Windows
Imports Microsoft.Office.Interop
Partial Public Class frmImportData
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal, for example
    ''' O'NEIL becomes O''NEIL. No other character is escaped, and every shipagent and callsign
    ''' query below builds its text through this helper.
    ''' </summary>
    Private Shared Function QuoteSql(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Reads the file at path, classifies each line by length and adds a row to one of three
    ''' tables, then binds those tables to dghead, dgdetail and dgsdetail and shows the bill count
    ''' in lbDet. It returns no value and reports problems only through message boxes. It needs at
    ''' least one profile row with flag '1', because the first such row supplies the client id.
    ''' </summary>
    Private Sub ImportMMAN(ByVal path As String)
        ' Code page 874 (Windows Thai) is needed for the Thai text fields, and reading with
        ' another encoding can change character counts and so the lengths used to classify lines.
        ' CRLF and LF become CR before the split so that no entry keeps a line-feed, which would
        ' add one to every length and match no record type, and LF-only files split too.
        Dim fileString As String = My.Computer.FileSystem.ReadAllText(path, System.Text.Encoding.GetEncoding(874)).Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)

        Dim myrow As DataRow
        ' Split is given vbNewLine, which Visual Basic narrows to its first character, a carriage
        ' return. After the replacements above, every line break is a single CR, so each array
        ' entry is one record and a trailing break leaves an empty last entry.
        Dim lineString() As String = fileString.Split(vbNewLine)

        Dim yy, mm, dd As String

        Dim dstatus As DataGridViewCell
        Dim drow As DataGridViewRow


        Dim ShipperCode As String



        Dim dtr As DataTable
        Dim cliid As String
        Dim billno As String
        Dim estshipdte As String
        Dim DisporgCode As String


        Dim dtContHead As DataTable
        Dim dtContDetail As DataTable
        Dim lnum As Integer
        Dim cutoff_flg As String


        Dim ContString As String
        Dim contaier_Cmp As String
        Dim contaier_flg As String
        Dim linerstatus As String


        dd = ""
        mm = ""
        yy = ""
        DisporgCode = ""
        ShipperCode = ""
        cutoff_flg = ""
        cliid = ""


        ' Only the first profile row with flag '1' is used, and its xml_user_id is written into
        ' column col10 of every header row.
        SqlConn = Conn.OpenConnection(StrConn)
        ds = Conn.SelectDataset("Select * from profile Where flag = '1'", "profile", SqlConn)
        Conn.CloseConnection(SqlConn)
        dt = ds.Tables("profile")
        cliid = dt.Rows(0).Item("xml_user_id").ToString()

        ' The header table has 13 string columns. A header line fills index 0 (the field at 112 or
        ' 100), 1 (callsign), 2 (the field at 14), 3 (blank), 4 to 7 (shipper and agent tax ids
        ' with their branches), 8 (date), 9 (client id), 10 (blank), and 11 and 12 (shipper and
        ' agent codes).
        dtr = New DataTable("HMMAN")

        dtr.Columns.Add("col1", System.Type.GetType("System.String"))
        dtr.Columns.Add("col2", System.Type.GetType("System.String"))
        dtr.Columns.Add("col3", System.Type.GetType("System.String"))
        dtr.Columns.Add("col4", System.Type.GetType("System.String"))
        dtr.Columns.Add("col5", System.Type.GetType("System.String"))
        dtr.Columns.Add("col6", System.Type.GetType("System.String"))
        dtr.Columns.Add("col7", System.Type.GetType("System.String"))
        dtr.Columns.Add("col8", System.Type.GetType("System.String"))
        dtr.Columns.Add("col9", System.Type.GetType("System.String"))
        dtr.Columns.Add("col10", System.Type.GetType("System.String"))
        dtr.Columns.Add("col11", System.Type.GetType("System.String"))
        dtr.Columns.Add("col12", System.Type.GetType("System.String"))
        dtr.Columns.Add("col13", System.Type.GetType("System.String"))

        ' Both bill layouts assign every index from 0 to 72. The four 512-character text fields go
        ' in indexes 69 to 72 at the end, while the other fields keep the order in which they
        ' appear in the record.
        dtContHead = New DataTable("DMMAN")

        dtContHead.Columns.Add("col1", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col2", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col3", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col4", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col5", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col6", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col7", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col8", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col9", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col10", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col11", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col12", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col13", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col14", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col15", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col16", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col17", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col18", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col19", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col20", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col21", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col22", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col23", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col24", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col25", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col26", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col27", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col28", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col29", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col30", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col31", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col32", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col33", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col34", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col35", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col36", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col37", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col38", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col39", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col40", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col41", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col42", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col43", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col44", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col45", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col46", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col47", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col48", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col49", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col50", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col51", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col52", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col53", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col54", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col55", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col56", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col57", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col58", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col59", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col60", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col61", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col62", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col63", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col64", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col65", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col66", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col67", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col68", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col69", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col70", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col71", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col72", System.Type.GetType("System.String"))
        dtContHead.Columns.Add("col73", System.Type.GetType("System.String"))

        ' Each container row holds the container number, a type code, then four layout fields, an
        ' empty flag, the owning bill number in index 7 and the container's position within that
        ' bill in index 8.
        dtContDetail = New DataTable("SMMAN")

        dtContDetail.Columns.Add("col1", System.Type.GetType("System.String"))
        dtContDetail.Columns.Add("col2", System.Type.GetType("System.String"))
        dtContDetail.Columns.Add("col3", System.Type.GetType("System.String"))
        dtContDetail.Columns.Add("col4", System.Type.GetType("System.String"))
        dtContDetail.Columns.Add("col5", System.Type.GetType("System.String"))
        dtContDetail.Columns.Add("col6", System.Type.GetType("System.String"))
        dtContDetail.Columns.Add("col7", System.Type.GetType("System.String"))
        dtContDetail.Columns.Add("col8", System.Type.GetType("System.String"))
        dtContDetail.Columns.Add("col9", System.Type.GetType("System.String"))


        ' ContString holds the bill number of the latest bill line, and contaier_Cmp holds the
        ' bill number given to the latest container line. Both start as "", so container lines
        ' that come before any bill line compare equal and get type "7".
        ContString = ""
        contaier_Cmp = ""
        contaier_flg = ""
        linerstatus = ""
        estshipdte = ""
        billno = ""

        ' lnum counts bill lines for the label at the end. xcont numbers containers within the
        ' current bill, and linenum is the 1-based line number shown when a line does not match
        ' any layout.
        lnum = 0
        Dim xcont As Integer = 0
        Dim linenum As Integer = 0
        For Each str1 As String In lineString
            linenum += 1
            ' A blank or whitespace-only line ends the loop, so any lines after it are ignored.
            ' This also stops on the empty entry that a trailing line break leaves.
            If Trim(str1) = "" Then
                Exit For
            End If
            ' Lengths 175, 4464 and 38 are the 171, 4460 and 34 layouts with four extra leading
            ' characters. Mid(str1, 5, n) drops those characters, so a 175-character line becomes
            ' characters 5 to 175, which is 171 long, and falls into the header branch below. The
            ' 157, 28 and 3514 layouts are matched only as they stand.
            If Len(str1) = 175 Then str1 = Mid(str1, 5, 171)
            If Len(str1) = 4464 Then str1 = Mid(str1, 5, 4460)
            If Len(str1) = 38 Then str1 = Mid(str1, 5, 34)

            ' In the 171-character header, the shipper tax id is at 31–47 with its branch at
            ' 48–53, the agent tax id is at 54–70 with its branch at 71–76, the callsign is at
            ' 77–111, index 0 comes from 112–128 and the date from 129–136.
            If Len(str1) = 171 Then
                'if header
                modGParam.SqlConn = Conn.OpenConnection(modGParam.StrConn)
                ' A tax id with no shipagent row is inserted with that tax id as shipagent_code,
                ' tax_id and company_tax_id and with branch '000000'. This check runs for both the
                ' shipper and the agent, so the lookups further down find rows added here.
                If Conn.SelectData("Select * from shipagent Where tax_id = '" & QuoteSql(Trim(Mid(str1, 31, 17))) & "'", "ship", modGParam.SqlConn) <= 0 Then
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & QuoteSql(Trim(Mid(str1, 31, 17))) & "','" & QuoteSql(Trim(Mid(str1, 31, 17))) & "','" & QuoteSql(Trim(Mid(str1, 31, 17))) & "','000000')", modGParam.SqlConn)

                End If
                If Conn.SelectData("Select * from shipagent Where tax_id = '" & QuoteSql(Trim(Mid(str1, 54, 17))) & "'", "ship", modGParam.SqlConn) <= 0 Then
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & QuoteSql(Trim(Mid(str1, 54, 17))) & "','" & QuoteSql(Trim(Mid(str1, 54, 17))) & "','" & QuoteSql(Trim(Mid(str1, 54, 17))) & "','000000')", modGParam.SqlConn)

                End If
                Conn.CloseConnection(modGParam.SqlConn)

                SetgridHeaderStyle(dghead)
                myrow = dtr.NewRow()
                myrow(0) = Trim(Mid(str1, 112, 17))
                ' If the callsign is not in the callsign table, a message names it and the row
                ' keeps a blank callsign, so a header line is never rejected for this reason.
                If Conn.SelectData("Select * from callsign Where callsign = '" & QuoteSql(Trim(Mid(str1, 77, 35))) & "'", "callsign", modGParam.SqlConn) > 0 Then
                    myrow(1) = Trim(Mid(str1, 77, 35))
                Else
                    MsgBox("Callsign = " & Trim(Mid(str1, 77, 35)) & " ไม่มีอยู่ใน Master Callsign")
                    myrow(1) = ""
                End If
                Conn.CloseConnection(modGParam.SqlConn)
                ' The field at 14–30 is stored trimmed here. The 157 layout stores the same
                ' position untrimmed.
                myrow(2) = Trim(Mid(str1, 14, 17))
                myrow(3) = ""

                modGParam.SqlConn = Conn.OpenConnection(modGParam.StrConn)
                ' When the shipper row exists, index 11 takes shipagent_code from the database
                ' while the branch comes from the record. When it does not exist, the tax id
                ' serves as the code and the branch is '000000', the same values that the insert
                ' writes.
                ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" & QuoteSql(Trim(Mid(str1, 31, 17))) & "'", "ship", modGParam.SqlConn)
                dt = ds.Tables("ship")
                If dt.Rows.Count = 0 Then
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & QuoteSql(Trim(Mid(str1, 31, 17))) & "','" & QuoteSql(Trim(Mid(str1, 31, 17))) & "','" & QuoteSql(Trim(Mid(str1, 31, 17))) & "','000000')", modGParam.SqlConn)
                    myrow(4) = Trim(Mid(str1, 31, 17))
                    myrow(5) = "000000"
                    myrow(11) = Trim(Mid(str1, 31, 17))

                Else
                    myrow(4) = Trim(Mid(str1, 31, 17))  'shipper code
                    myrow(5) = Trim(Mid(str1, 48, 6))   'branch code
                    myrow(11) = dt.Rows(0).Item("shipagent_code").ToString()

                End If
                Conn.CloseConnection(modGParam.SqlConn)

                modGParam.SqlConn = Conn.OpenConnection(modGParam.StrConn)
                Dim sqlQuery As String = "Select * from shipagent Where tax_id = '" & QuoteSql(Trim(Mid(str1, 54, 17))) & "'"
                ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" & QuoteSql(Trim(Mid(str1, 54, 17))) & "'", "ship", modGParam.SqlConn)
                dt = ds.Tables("ship")
                If dt.Rows.Count = 0 Then
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & QuoteSql(Trim(Mid(str1, 54, 17))) & "','" & QuoteSql(Trim(Mid(str1, 54, 17))) & "','" & QuoteSql(Trim(Mid(str1, 54, 17))) & "','000000')", modGParam.SqlConn)
                    myrow(6) = Trim(Mid(str1, 54, 17))  'agent code
                    myrow(7) = "000000"
                    myrow(12) = Trim(Mid(str1, 54, 17))
                Else
                    myrow(6) = Trim(Mid(str1, 54, 17))  'agent code
                    myrow(7) = Trim(Mid(str1, 71, 6))
                    myrow(12) = dt.Rows(0).Item("shipagent_code").ToString()
                End If
                Conn.CloseConnection(modGParam.SqlConn)


                ' The eight characters at 129–136 are read as YYYYMMDD and rebuilt as YYYY-MM-DD
                ' 00:00:00, so YYYYMMDD becomes YYYY-MM-DD 00:00:00. The digits are not checked
                ' here.
                yy = Mid(str1, 129, 4)
                mm = Mid(str1, 133, 2)
                dd = Mid(str1, 135, 2)

                myrow(8) = yy & "-" & mm & "-" & dd & " 00:00:00"

                myrow(9) = cliid
                myrow(10) = ""

                dtr.Rows.Add(myrow)
            ElseIf Len(str1) = 28 Then

                ' if cont
                xcont += 1

                ' A 28-character container line reuses the current bill number and the next xcont
                ' value. Type "N" in index 2 is fixed, and the fields at 18, 21 and 25 are copied
                ' trimmed.
                myrow = dtContDetail.NewRow()
                myrow(0) = Mid(str1, 1, 17)

                ' The type code is "7" when character 29 is N, or when the previous container line
                ' had the same bill number. Otherwise it is "8". For example, after bill A with
                ' containers 1 and 2 comes bill B: B's first container gets "8" and its second
                ' gets "7".
                If UCase(Trim(Mid(str1, 29, 1))) = "N" Then
                    myrow(1) = "7"
                ElseIf ContString = contaier_Cmp Then
                    myrow(1) = "7"

                Else
                    myrow(1) = "8"
                End If


                myrow(2) = "N"  'unit
                myrow(3) = Trim(Mid(str1, 18, 3))
                myrow(4) = Trim(Mid(str1, 21, 4))     'cont_size
                myrow(5) = Trim(Mid(str1, 25, 4))     'seal
                ' This layout has no empty flag, so index 6 is left blank rather than DBNull.
                myrow(6) = ""

                myrow(7) = ContString
                myrow(8) = xcont.ToString
                ' Recording this line's bill number makes the next container under the same bill
                ' compare equal and get "7".
                contaier_Cmp = ContString
                dtContDetail.Rows.Add(myrow)

            ElseIf Len(str1) = 34 Then 'if new cont



                ' Numbering restarts at 1 after every bill line, because the bill branches reset
                ' xcont to 0.
                xcont += 1

                myrow = dtContDetail.NewRow()
                myrow(0) = Mid(str1, 1, 17)

                ' A non-blank type at 18–20 is stored as it is. A blank type falls back to the
                ' same 7/8 rule as the 28-character layout, except that character 34 (the empty
                ' flag in this layout) can force "7".
                If Trim(Mid(str1, 18, 3)) = "" Then
                    If UCase(Trim(Mid(str1, 34, 1))) = "N" Then
                        myrow(1) = "7"
                    ElseIf ContString = contaier_Cmp Then
                        myrow(1) = "7"
                    Else
                        myrow(1) = "8"
                    End If
                Else
                    myrow(1) = Mid(str1, 18, 3)
                End If


                ' Characters 21–24 default to "N" when blank, which matches the fixed value in the
                ' 28-character layout.
                If Trim(Mid(str1, 21, 4)) = "" Then  'uat
                    myrow(2) = "N"
                Else
                    myrow(2) = Mid(str1, 21, 4)
                End If


                myrow(3) = Mid(str1, 25, 1)    'unit 
                myrow(4) = Mid(str1, 26, 4)    'Size
                myrow(5) = Mid(str1, 30, 4)    'sEAL NO.

                ' Characters 25 and 26–29 are linked. A size that is blank or "0" keeps character
                ' 25, or uses "1" if that is blank, while any other size forces "2". For example,
                ' size "20" gives "2", blank size with blank character 25 gives "1", and size "0"
                ' with "3" keeps "3".
                If Trim(myrow(4)) = "" Or Trim(myrow(4)) = "0" Then  'size
                    If Trim(myrow(3)) = "" Then
                        myrow(3) = "1"
                    End If
                Else
                    myrow(3) = "2"
                End If

                myrow(6) = Trim(Mid(str1, 34, 1))  'empty 
                myrow(7) = ContString
                ' xcont is an Integer here, and the string column stores it as text, the same as
                ' ToString in the other layout.
                myrow(8) = xcont
                contaier_Cmp = myrow(7)
                dtContDetail.Rows.Add(myrow)

            ElseIf Len(str1) = 4460 Then  'DGMMAN


                ' Each 4460-character line is one bill, so lnum goes up and the container sequence
                ' starts over for the container lines that follow.
                lnum += 1
                xcont = 0


                myrow = dtContHead.NewRow()
                myrow(0) = Trim(Mid(str1, 1, 35))


                ' Later container lines copy this bill number into their index 7 and compare it to
                ' choose type "7" or "8". A bill line therefore has to come before its containers.
                ContString = Trim(Mid(str1, 1, 35))


                ' The 8-character integer part and 3-character decimals are joined and shown with
                ' three decimals. For example, "00001234" and "567" give 1,234.567.
                myrow(1) = gen.FormatNumber(Trim(Mid(str1, 3254, 8)) & "." & Trim(Mid(str1, 3262, 3)), "1")
                myrow(2) = Trim(Mid(str1, 3265, 3))
                myrow(3) = gen.FormatNumber(Trim(Mid(str1, 3278, 8)) & "." & Trim(Mid(str1, 3286, 3)), "1")
                myrow(4) = Trim(Mid(str1, 3289, 3))
                ' Visual Basic's FormatNumber takes its second argument as the number of decimals,
                ' so the eight characters at 3268 are shown with three decimals. For example,
                ' "00000012" gives 12.000.
                myrow(5) = FormatNumber(Trim(Mid(str1, 3268, 8)), "3")
                myrow(6) = Trim(Mid(str1, 3276, 2))


                ' The package count and type fields at 36–54 are copied trimmed, with no N/A
                ' replacement and no number formatting.
                myrow(7) = Trim(Mid(str1, 36, 5))     'pkgslot
                myrow(8) = Trim(Mid(str1, 41, 5))  'pkgUnit
                myrow(9) = Trim(Mid(str1, 46, 5))   'pkgsnoot                          
                myrow(10) = Trim(Mid(str1, 51, 4))   'pkgstype

                ' Every occurrence of "N/A" inside the cut field is removed, not only a
                ' whole-field value. Because Trim runs after the replacement, a field holding
                ' "N/A" padded with spaces ends as "".
                myrow(11) = Trim(Mid(str1, 55, 70).Replace("N/A", "")) 'pkgcargodesc
                myrow(12) = Trim(Mid(str1, 125, 17).Replace("N/A", ""))    'pkgGwTon
                myrow(13) = Trim(Mid(str1, 142, 6).Replace("N/A", ""))     'pkgGwTonUnit
                ' The 512-character description at 148–659 goes to index 69 so that indexes 14
                ' onward can follow the address blocks in record order.
                myrow(69) = Trim(Mid(str1, 148, 512).Replace("N/A", ""))   'pkgDesc

                myrow(14) = Trim(Mid(str1, 660, 70).Replace("N/A", ""))   'shpAdd1
                myrow(15) = Trim(Mid(str1, 730, 35).Replace("N/A", ""))   'shpAdd2
                myrow(16) = Trim(Mid(str1, 765, 35).Replace("N/A", ""))   'shpAdd3
                myrow(17) = Trim(Mid(str1, 800, 35).Replace("N/A", ""))   'shpAdd4
                myrow(18) = Trim(Mid(str1, 835, 9).Replace("N/A", ""))   'shpzipCode
                myrow(19) = Trim(Mid(str1, 844, 2).Replace("N/A", ""))   'shpcountryCode

                myrow(20) = Trim(Mid(str1, 881, 70).Replace("N/A", ""))   'cnsAdd1
                myrow(21) = Trim(Mid(str1, 951, 17).Replace("N/A", ""))   'cnsTaxid
                myrow(22) = Trim(Mid(str1, 968, 6).Replace("N/A", ""))   'csnBranch
                myrow(70) = Trim(Mid(str1, 974, 512).Replace("N/A", ""))  'cnsText

                myrow(23) = Trim(Mid(str1, 1486, 70).Replace("N/A", ""))   'cneadd1          
                myrow(24) = Trim(Mid(str1, 1556, 35).Replace("N/A", ""))   'cneadd2
                myrow(25) = Trim(Mid(str1, 1591, 35).Replace("N/A", ""))   'cneadd3
                myrow(26) = Trim(Mid(str1, 1626, 35).Replace("N/A", ""))   'cneadd4
                myrow(27) = Trim(Mid(str1, 1661, 9).Replace("N/A", ""))   'cnezipcode          
                myrow(28) = Trim(Mid(str1, 1670, 2).Replace("N/A", ""))   'cnecountrycode
                myrow(29) = Trim(Mid(str1, 1672, 70).Replace("N/A", ""))   'nteadd1
                myrow(30) = Trim(Mid(str1, 1742, 17).Replace("N/A", ""))   'nteTaxid         
                myrow(31) = Trim(Mid(str1, 1759, 6).Replace("N/A", ""))   'ntebranch
                myrow(71) = Trim(Mid(str1, 1765, 512).Replace("N/A", ""))  'nteText
                myrow(32) = Trim(Mid(str1, 2277, 70).Replace("N/A", ""))   'i-ntnAdd1
                myrow(33) = Trim(Mid(str1, 2347, 35).Replace("N/A", ""))   'i-ntnAdd2
                myrow(34) = Trim(Mid(str1, 2382, 35).Replace("N/A", ""))   'i-ntnAdd3
                myrow(35) = Trim(Mid(str1, 2417, 35).Replace("N/A", ""))   'i-ntnAdd4
                myrow(36) = Trim(Mid(str1, 2452, 9).Replace("N/A", ""))   'i-ntnzipCode
                myrow(37) = Trim(Mid(str1, 2461, 2).Replace("N/A", ""))   'i-ntnCode
                myrow(38) = Trim(Mid(str1, 2463, 70).Replace("N/A", ""))   'i-notAdd1
                myrow(39) = Trim(Mid(str1, 2533, 17).Replace("N/A", ""))   'i-notTax
                myrow(40) = Trim(Mid(str1, 2550, 6).Replace("N/A", ""))   'i-notBranch
                myrow(72) = Trim(Mid(str1, 2556, 512).Replace("N/A", ""))   'i-notText
                myrow(41) = Trim(Mid(str1, 3068, 70).Replace("N/A", "")) 'i-cnsneeadd1
                myrow(42) = Trim(Mid(str1, 3138, 35).Replace("N/A", "")) 'i-cnsneeadd2
                myrow(43) = Trim(Mid(str1, 3173, 35).Replace("N/A", "")) 'i-cnsneeadd3
                myrow(44) = Trim(Mid(str1, 3208, 35).Replace("N/A", "")) 'i-cnsneeadd4
                myrow(45) = Trim(Mid(str1, 3243, 9).Replace("N/A", "")) 'i-cnsneezipcode
                myrow(46) = Trim(Mid(str1, 3252, 2).Replace("N/A", "")) 'i-cnsneecountry

                ' Characters 846–880, between the shipper country code and the consignor block,
                ' fill index 47. They are stored here rather than beside the other shipper address
                ' lines.
                myrow(47) = Trim(Mid(str1, 846, 35).Replace("N/A", "")) 'cneeadd5
                myrow(48) = Trim(Mid(str1, 3292, 512).Replace("N/A", ""))   ' cneTextAdd
                myrow(49) = Trim(Mid(str1, 3806, 512).Replace("N/A", ""))   ' Mrk Text Add

                ' The two characters at 3804–3805 sit between the two 512-character texts
                ' (3292–3803 and 3806–4317) and are copied without N/A replacement.
                myrow(50) = Trim(Mid(str1, 3804, 2)) 'lastFlag 

                myrow(51) = Trim(Mid(str1, 4318, 1)) 'rateType
                myrow(52) = Trim(Mid(str1, 4319, 4))  'currencyCode
                ' This follows the same rule as the container size. A currency that is blank or
                ' "0" keeps the rate type, or uses "1" if that is blank, while any other currency
                ' forces "2". For example, currency "USD " gives "2", and blank currency with rate
                ' type "3" keeps "3".
                If Trim(myrow(52)) = "" Or Trim(myrow(52)) = "0" Then
                    If Trim(myrow(51)) = "" Then
                        myrow(51) = "1"
                    End If
                Else
                    myrow(51) = "2"
                End If
                myrow(53) = Trim(Mid(str1, 4323, 4))  ' us+sercharge
                ' Each charge is a 14-character integer part plus 2 decimals, joined and shown
                ' with three decimals. For example, "00000000001234" and "50" give 1234.50,
                ' displayed as 1,234.500; a blank charge (a bill with no freight) stays ".". The
                ' seven charge slots follow at a 19-character stride (amount 16, rate code 3), and
                ' the sign is the last character of the record.
                myrow(54) = gen.FormatNumber(Trim(Mid(str1, 4327, 14)) & "." & Trim(Mid(str1, 4341, 2)), "1")  ' chargeAmount
                myrow(55) = Trim(Mid(str1, 4343, 3))  'chargeRTCode

                myrow(56) = gen.FormatNumber(Trim(Mid(str1, 4346, 14)) & "." & Trim(Mid(str1, 4360, 2)), "1")  ' chargeAmount
                myrow(57) = Trim(Mid(str1, 4362, 3))  'chargeRTCode
                myrow(58) = gen.FormatNumber(Trim(Mid(str1, 4365, 14)) & "." & Trim(Mid(str1, 4379, 2)), "1")  ' chargeAmount
                myrow(59) = Trim(Mid(str1, 4381, 3))  'chargeRTCode
                myrow(60) = gen.FormatNumber(Trim(Mid(str1, 4384, 14)) & "." & Trim(Mid(str1, 4398, 2)), "1")  ' chargeAmount
                myrow(61) = Trim(Mid(str1, 4400, 3))  'chargeRTCode
                myrow(62) = gen.FormatNumber(Trim(Mid(str1, 4403, 14)) & "." & Trim(Mid(str1, 4417, 2)), "1")  ' chargeAmount
                myrow(63) = Trim(Mid(str1, 4419, 3))  'chargeRTCode
                myrow(64) = gen.FormatNumber(Trim(Mid(str1, 4422, 14)) & "." & Trim(Mid(str1, 4436, 2)), "1")  ' chargeAmount
                myrow(65) = Trim(Mid(str1, 4438, 3))  'chargeRTCode
                myrow(66) = gen.FormatNumber(Trim(Mid(str1, 4441, 14)) & "." & Trim(Mid(str1, 4455, 2)), "1")  ' chargeAmount
                myrow(67) = Trim(Mid(str1, 4457, 3))  'chargeRTCode
                ' Character 4460 is the last character of the normalised record and is stored
                ' alone in index 68.
                myrow(68) = Trim(Mid(str1, 4460, 1))  'amtchargeSign

                dtContHead.Rows.Add(myrow)
            ElseIf Len(str1) = 157 Then
                ' The 157-character header moves the agent tax id to 48–64, the callsign to 65–99,
                ' index 0 to 100–116 and the date to 117–124, and it carries no branch fields.
                ' Missing tax ids are inserted with branch '000000', as in the 171 layout.
                SqlConn = Conn.OpenConnection(StrConn)
                If Conn.SelectData("Select * from shipagent Where tax_id = '" & QuoteSql(Trim(Mid(str1, 31, 17))) & "'", "ship", SqlConn) <= 0 Then
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & QuoteSql(Trim(Mid(str1, 31, 17))) & "','" & QuoteSql(Trim(Mid(str1, 31, 17))) & "','" & QuoteSql(Trim(Mid(str1, 31, 17))) & "','000000')", SqlConn)

                End If
                If Conn.SelectData("Select * from shipagent Where tax_id = '" & QuoteSql(Trim(Mid(str1, 48, 17))) & "'", "ship", SqlConn) <= 0 Then
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & QuoteSql(Trim(Mid(str1, 48, 17))) & "','" & QuoteSql(Trim(Mid(str1, 48, 17))) & "','" & QuoteSql(Trim(Mid(str1, 48, 17))) & "','000000')", SqlConn)

                End If
                Conn.CloseConnection(SqlConn)

                SetgridHeaderStyle(dghead)
                myrow = dtr.NewRow()
                ' In this layout index 0 comes from characters 100–116.
                myrow(0) = Trim(Mid(str1, 100, 17))
                SqlConn = Conn.OpenConnection(StrConn)
                If Conn.SelectData("Select * from callsign Where callsign = '" & QuoteSql(Trim(Mid(str1, 65, 35))) & "'", "callsign", SqlConn) > 0 Then
                    myrow(1) = Trim(Mid(str1, 65, 35))
                Else
                    MsgBox("Callsign ไม่มีอยู่ใน Master Callsign")
                    myrow(1) = ""
                End If
                Conn.CloseConnection(SqlConn)

                ' The fields at 14 and 31 are stored with their padding here, while the 171 layout
                ' trims them.
                myrow(2) = Mid(str1, 14, 17)
                myrow(3) = ""

                SqlConn = Conn.OpenConnection(StrConn)
                ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" & QuoteSql(Mid(str1, 31, 17)) & "'", "ship", SqlConn)
                dt = ds.Tables("ship")
                If dt.Rows.Count = 0 Then
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & QuoteSql(Trim(Mid(str1, 31, 17))) & "','" & QuoteSql(Trim(Mid(str1, 31, 17))) & "','" & QuoteSql(Trim(Mid(str1, 31, 17))) & "','000000')", SqlConn)
                    myrow(4) = Mid(str1, 31, 17)  'shipper code
                    myrow(5) = "000000"
                Else
                    myrow(4) = Mid(str1, 31, 17)  'shipper code
                    ' With no branch in this layout, the branch comes from the shipagent_branch
                    ' column of the row that was found, or is '000000' when the row was just
                    ' inserted.
                    myrow(5) = dt.Rows(0).Item("shipagent_branch").ToString()

                End If
                Conn.CloseConnection(SqlConn)

                SqlConn = Conn.OpenConnection(StrConn)
                ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" & QuoteSql(Mid(str1, 48, 17)) & "'", "ship", SqlConn)
                dt = ds.Tables("ship")
                If dt.Rows.Count = 0 Then
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & QuoteSql(Trim(Mid(str1, 48, 17))) & "','" & QuoteSql(Trim(Mid(str1, 48, 17))) & "','" & QuoteSql(Trim(Mid(str1, 48, 17))) & "','000000')", SqlConn)
                    myrow(6) = Trim(Mid(str1, 48, 17))  'agent code
                    myrow(7) = "000000"
                Else
                    myrow(6) = Trim(Mid(str1, 48, 17))  'agent code
                    myrow(7) = dt.Rows(0).Item("shipagent_branch").ToString()

                End If
                Conn.CloseConnection(SqlConn)

                ' The date is at 117–124 in this layout and is rebuilt as YYYY-MM-DD 00:00:00
                ' without validation.
                yy = Mid(str1, 117, 4)
                mm = Mid(str1, 121, 2)
                dd = Mid(str1, 123, 2)

                myrow(8) = yy & "-" & mm & "-" & dd & " 00:00:00"

                myrow(9) = cliid
                myrow(10) = ""
                ' Indexes 11 and 12 hold the literal words "shipagent" and "agent" here, not codes
                ' read from the database as in the 171 layout.
                myrow(11) = "shipagent"
                myrow(12) = "agent"
                dtr.Rows.Add(myrow)
            ElseIf Len(str1) = 3514 Then  'DGMMAN


                ' A 3514-character bill line counts and resets the container sequence in the same
                ' way as the 4460 layout. Its fields start 13 characters later, with the bill
                ' number at 14–48.
                lnum += 1
                xcont = 0


                myrow = dtContHead.NewRow()
                myrow(0) = Trim(Mid(str1, 14, 35))


                ContString = Trim(Mid(str1, 14, 35))


                ' An 11-character measure (8 integer digits plus 3 decimals) that is blank leaves
                ' both the value and its unit blank. Otherwise the digits are joined with a dot
                ' and formatted with one decimal, so "00001234" and "567" give 1,234.6.
                If Trim(Mid(str1, 2316, 11)) = "" Then
                    myrow(1) = ""
                    myrow(2) = ""
                Else
                    myrow(1) = FormatNumber(Mid(str1, 2316, 8) & "." & Mid(str1, 2324, 3), "1")
                    myrow(2) = Trim(Mid(str1, 2327, 3))
                End If
                If Trim(Mid(str1, 2341, 11)) = "" Then
                    myrow(3) = "" 'gwvalue
                    myrow(4) = "" 'gwTab
                Else
                    myrow(3) = FormatNumber(Mid(str1, 2341, 8) & "." & Mid(str1, 2349, 3), "1") 'gwvalue
                    myrow(4) = Mid(str1, 2352, 3)  'gwTab
                End If
                ' The package total and type at 2330–2340 are copied unformatted in this layout.
                myrow(5) = Mid(str1, 2330, 8) 'lastpackage
                myrow(6) = Trim(Mid(str1, 2338, 3)) 'pkgtype

                myrow(7) = Trim(Mid(str1, 49, 5))     'pkgslot
                myrow(8) = Trim(Mid(str1, 54, 5))  'pkgUnit
                myrow(9) = Trim(Mid(str1, 59, 5))   'pkgsnoot                          
                myrow(10) = Trim(Mid(str1, 64, 4))   'pkgstype

                ' Many fields in this layout are not trimmed, so they keep their fixed-width
                ' padding. "N/A" is still removed wherever it appears.
                myrow(11) = Mid(str1, 68, 70).Replace("N/A", "") 'pkgcargodesc
                myrow(12) = Mid(str1, 138, 17).Replace("N/A", "") 'pkgGwTon
                ' Fields this layout lacks are set to "" so that every one of the 73 columns holds
                ' a string rather than DBNull.
                myrow(13) = "" 'pkgGwTonUnit
                myrow(69) = Trim(Mid(str1, 155, 512).Replace("N/A", "")) 'pkgDesc

                myrow(14) = Mid(str1, 667, 35).Replace("N/A", "") 'shpAdd1
                myrow(15) = Mid(str1, 702, 35).Replace("N/A", "") 'shpAdd2
                myrow(16) = Mid(str1, 737, 35).Replace("N/A", "") 'shpAdd3
                myrow(17) = Mid(str1, 772, 35).Replace("N/A", "") 'shpAdd4
                myrow(18) = Mid(str1, 807, 9).Replace("N/A", "") 'shpzipCode
                myrow(19) = Trim(Mid(str1, 816, 2).Replace("N/A", "")) 'shpcountryCode

                myrow(20) = Mid(str1, 818, 70).Replace("N/A", "") 'cnsAdd1
                myrow(21) = Mid(str1, 888, 17).Replace("N/A", "") 'cnsTaxid
                myrow(22) = "" 'csnBranch
                myrow(70) = Trim(Mid(str1, 905, 512).Replace("N/A", "")) 'cnsText

                myrow(23) = Mid(str1, 1417, 35).Replace("N/A", "") 'cneadd1          
                myrow(24) = Mid(str1, 1452, 35).Replace("N/A", "") 'cneadd2
                myrow(25) = Mid(str1, 1487, 35).Replace("N/A", "") 'cneadd3
                myrow(26) = Mid(str1, 1522, 35).Replace("N/A", "") 'cneadd4
                myrow(27) = Mid(str1, 1557, 9).Replace("N/A", "") 'cnezipcode          
                myrow(28) = Trim(Mid(str1, 1566, 2).Replace("N/A", "")) 'cnecountrycode
                myrow(29) = Mid(str1, 1568, 70).Replace("N/A", "") 'nteadd1
                myrow(30) = Mid(str1, 1638, 17).Replace("N/A", "") 'nteTaxid         
                myrow(31) = "" 'ntebranch
                myrow(71) = Trim(Mid(str1, 1655, 512).Replace("N/A", "")) 'nteText

                myrow(32) = Mid(str1, 2167, 35).Replace("N/A", "") 'i-ntnAdd1 
                myrow(33) = Mid(str1, 2202, 35).Replace("N/A", "") 'i-ntnAdd2
                myrow(34) = Mid(str1, 2237, 35).Replace("N/A", "") 'i-ntnAdd3
                myrow(35) = Mid(str1, 2272, 35).Replace("N/A", "") 'i-ntnAdd4
                myrow(36) = Mid(str1, 2307, 9).Replace("N/A", "") 'i-ntnzipCode
                ' This layout has no notify-party or second consignee blocks, so indexes 37 to 46
                ' and 72 are all blank.
                myrow(37) = "" 'i-ntnCode
                myrow(38) = "" 'i-notAdd1
                myrow(39) = "" 'i-notTax
                myrow(40) = "" 'i-notBranch
                myrow(41) = "" 'i-cnsneeadd1
                myrow(42) = "" 'i-cnsneeadd2
                myrow(43) = "" 'i-cnsneeadd3
                myrow(44) = "" 'i-cnsneeadd4
                myrow(45) = "" 'i-cnsneezipcode
                myrow(46) = "" 'i-cnsneecountry
                myrow(72) = "" 'i-notText (Show อยู่บน Import Code แต่ไม่ดึงไปแสดง) 
                myrow(47) = "" 'cneeadd5

                ' The two 512-character texts at 2355 and 2867 are kept untrimmed. They are
                ' followed by the two-character flag at 3379.
                myrow(48) = Mid(str1, 2355, 512).Replace("N/A", "")   ' cneTextAdd
                myrow(49) = Mid(str1, 2867, 512).Replace("N/A", "")  ' Mrk Text Add

                myrow(50) = Trim(Mid(str1, 3379, 2)) 'lastFlag 

                ' This layout has no rate type, currency or surcharge, so the rule that fills
                ' these in the 4460 layout does not apply.
                myrow(51) = "" 'rateType
                myrow(52) = "" 'currencyCode
                myrow(53) = "" 'US+Sercharge
                ' Seven charge slots of 19 characters start at 3381: a 16-character amount (14
                ' integer digits, 2 decimals) followed by a 3-character rate code. A blank amount
                ' blanks both columns. Otherwise, for example, "00000000001234" and "50" become
                ' 1,234.5 with one decimal.
                If Trim(Mid(str1, 3381, 16)) = "" Then  ' charge 1
                    myrow(54) = ""
                    myrow(55) = ""
                Else
                    myrow(54) = FormatNumber(Mid(str1, 3381, 14) & "." & Mid(str1, 3395, 2), "1") 'chargeAmount
                    myrow(55) = Trim(Mid(str1, 3397, 3))  'chargeRTCode
                End If
                If Trim(Mid(str1, 3400, 16)) = "" Then  ' charge 2
                    myrow(56) = ""
                    myrow(57) = ""
                Else
                    myrow(56) = FormatNumber(Mid(str1, 3400, 14) & "." & Mid(str1, 3414, 2), "1") 'chargeAmount
                    myrow(57) = Trim(Mid(str1, 3416, 3))  'chargeRTCode
                End If
                If Trim(Mid(str1, 3419, 16)) = "" Then  ' charge 3
                    myrow(58) = ""
                    myrow(59) = ""
                Else
                    myrow(58) = FormatNumber(Mid(str1, 3419, 14) & "." & Mid(str1, 3433, 2), "1") 'chargeAmount
                    myrow(59) = Trim(Mid(str1, 3435, 3))  'chargeRTCode
                End If
                If Trim(Mid(str1, 3438, 16)) = "" Then  ' charge 4
                    myrow(60) = ""
                    myrow(61) = ""
                Else
                    myrow(60) = FormatNumber(Mid(str1, 3438, 14) & "." & Mid(str1, 3452, 2), "1") 'chargeAmount
                    myrow(61) = Trim(Mid(str1, 3454, 3))  'chargeRTCode
                End If
                If Trim(Mid(str1, 3457, 16)) = "" Then  ' charge 5
                    myrow(62) = ""
                    myrow(63) = ""
                Else
                    myrow(62) = FormatNumber(Mid(str1, 3457, 14) & "." & Mid(str1, 3471, 2), "1") 'chargeAmount
                    myrow(63) = Trim(Mid(str1, 3473, 3))  'chargeRTCode
                End If
                If Trim(Mid(str1, 3476, 16)) = "" Then  ' charge 6
                    myrow(64) = ""
                    myrow(65) = ""
                Else
                    myrow(64) = FormatNumber(Mid(str1, 3476, 14) & "." & Mid(str1, 3490, 2), "1") 'chargeAmount
                    myrow(65) = Trim(Mid(str1, 3492, 3))  'chargeRTCode
                End If
                If Trim(Mid(str1, 3495, 16)) = "" Then  ' charge 7
                    myrow(66) = ""
                    myrow(67) = ""
                Else
                    myrow(66) = FormatNumber(Mid(str1, 3495, 14) & "." & Mid(str1, 3509, 2), "1") 'chargeAmount
                    myrow(67) = Trim(Mid(str1, 3511, 3))  'chargeRTCode
                End If
                ' The last character of the record, at 3514 right after the seventh slot at
                ' 3495–3513, is the sign, the same as in the other layout.
                myrow(68) = Trim(Mid(str1, 3514, 1))  'amtchargeSign

                dtContHead.Rows.Add(myrow)
            Else
                ' A length that matches no layout shows the line number and its length, clears the
                ' grids and leaves the method. Rows parsed so far are not shown, but shipagent
                ' rows already inserted for earlier header lines stay in the database.
                MsgBox("Import File Not Match in Layout !!! : บรรทัดที่ " & linenum.ToString & " ขนาดตัวอักษร = " & Len(str1).ToString)
                emtryGrid()
                Exit Sub
            End If

        Next
        ' Binding happens only after the whole file has parsed. Header columns 0, 2 and 8 (the
        ' field at 112 or 100, the field at 14 and the date) are made editable.
        dghead.DataSource = dtr
        dghead.Columns(0).ReadOnly = False
        dghead.Columns(2).ReadOnly = False
        dghead.Columns(8).ReadOnly = False


        dgdetail.DataSource = dtContHead
        dgsdetail.DataSource = dtContDetail

        ' The label counts bill lines of both layouts, including bills that share a bill number.
        lbDet.Text = lnum.ToString & " BL No.(s)"
    End Sub
End Class
