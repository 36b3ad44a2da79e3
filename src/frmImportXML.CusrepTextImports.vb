' Reads fixed-width text files into two in-memory string tables, a header table with 14 columns
' and a detail table with 13, and binds them to the dghead and dgdetail grids. ImportCusrep picks
' the record kind from the line length: 299- and 234-character lines become header rows, and 101-
' and 97-character lines become detail rows. ImportCusrep_edi turns every line into one header row
' and one detail row. Both first read xml_user_id from the profile row flagged '1' and store it in
' the last header column. Fields are checked against the callsign and shipagent tables through
' Conn, with a connection opened and closed around the individual queries.
Imports eman.Connection
Imports eman.EzConvertImportStyle
Imports System.Security.Cryptography
Imports System.IO
Imports System.DateTime
Imports eman.Porcessbars
Imports eman
Imports CrystalDecisions.CrystalReports.Engine
Imports Microsoft.Office.Interop

Partial Public Class frmImportXML
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Parses the file line by line, and the line length alone decides the layout. Offsets below
    ''' are 1-based Mid positions, so Mid(l, 19, 17) covers characters 19 to 35. Header and detail
    ''' rows are not linked here, and lines of different kinds may come in any order.
    ''' </summary>
    Private Sub ImportCusrep(ByVal path As String)
        ' Windows code page 874 (Thai) is used to decode the file. CRLF and LF become CR and the
        ' text is split on carriage returns, so CR, CRLF and LF line breaks all give one line each.
        dim ctx as String = My.Computer.FileSystem.ReadAllText(path, System.Text.Encoding.GetEncoding(874)).Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)
        dim lines() as String = ctx.Split(vbCr)
        Dim drow As DataRow
        Dim sDay As String = ""
        Dim sSecond As String = ""
        Dim sTime As String = ""
        Dim sYear As String = ""
        Dim sMinute As String = ""
        Dim sMonth As String = ""
        Dim usr As String = ""

        ' At least one profile row with flag '1' must exist, or Rows(0) throws. The Finally block
        ' still closes the connection when that happens.
        SqlConn = Conn.OpenConnection(StrConn)
        Try
            ds = Conn.SelectDataset("Select * from profile Where flag = '1'", "profile", SqlConn)
            dt = ds.Tables("profile")
            usr = dt.Rows(0)("xml_user_id").ToString
        Finally
            Conn.CloseConnection(SqlConn)
        End Try

        ' Every column is a string, so numbers and timestamps stay formatted text and are not
        ' converted here.
        Dim verDT As New DataTable("HCUSREP")
        Dim verDT1 As New DataTable("DCUSREP")

        verDT.Columns.Add("col1", GetType(String))
        verDT.Columns.Add("col2", GetType(String))
        verDT.Columns.Add("col3", GetType(String))
        verDT.Columns.Add("col4", GetType(String))
        verDT.Columns.Add("col5", GetType(String))
        verDT.Columns.Add("col6", GetType(String))
        verDT.Columns.Add("col7", GetType(String))
        verDT.Columns.Add("col8", GetType(String))
        verDT.Columns.Add("col9", GetType(String))
        verDT.Columns.Add("col10", GetType(String))
        verDT.Columns.Add("col11", GetType(String))
        verDT.Columns.Add("col12", GetType(String))
        verDT.Columns.Add("col13", GetType(String))
        verDT.Columns.Add("col14", GetType(String))

        verDT1.Columns.Add("col1", GetType(String))
        verDT1.Columns.Add("col2", GetType(String))
        verDT1.Columns.Add("col3", GetType(String))
        verDT1.Columns.Add("col4", GetType(String))
        verDT1.Columns.Add("col5", GetType(String))
        verDT1.Columns.Add("col6", GetType(String))
        verDT1.Columns.Add("col7", GetType(String))
        verDT1.Columns.Add("col8", GetType(String))
        verDT1.Columns.Add("col9", GetType(String))
        verDT1.Columns.Add("col10", GetType(String))
        verDT1.Columns.Add("col11", GetType(String))
        verDT1.Columns.Add("col12", GetType(String))
        verDT1.Columns.Add("col13", GetType(String))

        Conn.CloseConnection(SqlConn)
        ' A blank or whitespace-only line ends the whole import, so any lines after it are
        ' ignored. This also consumes the empty element that Split leaves when the file ends with
        ' a line break.
        For Each l In lines
            If Trim(l) = "" Then
                Exit For
            ElseIf Len(l) = 299 Then

                SqlConn = Conn.OpenConnection(StrConn)
                ' When no shipagent row has this tax id, one is inserted that uses the tax id as
                ' its code, tax id and company tax id, with branch '000000'. Single quotes are
                ' doubled so the value stays inside the SQL string literal.
                If Conn.SelectData("Select * from shipagent Where tax_id = '" & Microsoft.VisualBasic.Trim(Mid(l, 19, 17)).Replace("'", "''") & "'", "ship", SqlConn) <= 0 Then
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & _
                                                   Microsoft.VisualBasic.Trim(Mid(l, 19, 17)).Replace("'", "''") & "','" & Microsoft.VisualBasic.Trim(Mid(l, 19, 17)).Replace("'", "''") & "','" & Microsoft.VisualBasic.Trim(Mid(l, 19, 17)).Replace("'", "''") & "','000000')", SqlConn)
                End If
                Conn.CloseConnection(SqlConn)

                ' The header grid style is reapplied once for every header record parsed, not just
                ' once per file.
                SetgridHeaderStyle(dghead)
                drow = verDT.NewRow()
                SqlConn = Conn.OpenConnection(StrConn)
                ' An unknown callsign shows a message box for that line and leaves col1 empty, but
                ' the row is still added.
                If Conn.SelectData("Select * from callsign Where callsign = '" & Microsoft.VisualBasic.Trim(Mid(l, 42, 35)).Replace("'", "''") & "'", "callsign", SqlConn) > 0 Then
                    drow(0) = Microsoft.VisualBasic.Trim(Mid(l, 42, 35))
                Else
                    MsgBox("Callsign ไม่มีอยู่ใน Master Callsign")
                    drow(0) = ""
                End If
                Conn.CloseConnection(SqlConn)
                drow(1) = Microsoft.VisualBasic.Trim(Mid(l, 15, 2))
                SqlConn = Conn.OpenConnection(StrConn)
                ' The insert above normally makes this lookup succeed. In either branch col3 ends
                ' up holding the trimmed tax id.
                If Conn.SelectData("Select * from shipagent Where tax_id = '" & Microsoft.VisualBasic.Trim(Mid(l, 19, 17)).Replace("'", "''") & "'", "shipagent", SqlConn) > 0 Then
                    drow(2) = Microsoft.VisualBasic.Trim(Mid(l, 19, 17))
                Else
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & _
                                                   Microsoft.VisualBasic.Trim(Mid(l, 19, 17)).Replace("'", "''") & "','" & Microsoft.VisualBasic.Trim(Mid(l, 19, 17)).Replace("'", "''") & "','" & Microsoft.VisualBasic.Trim(Mid(l, 19, 17)).Replace("'", "''") & "','000000')", SqlConn)
                    drow(2) = Microsoft.VisualBasic.Trim(Mid(l, 19, 17))
                End If
                Conn.CloseConnection(SqlConn)

                drow(3) = Microsoft.VisualBasic.Trim(Mid(l, 36, 6))
                drow(4) = Microsoft.VisualBasic.Trim(Mid(l, 14, 1))
                drow(5) = Microsoft.VisualBasic.Trim(Mid(l, 17, 2))
                drow(6) = Microsoft.VisualBasic.Trim(Mid(l, 77, 35))
                drow(7) = Microsoft.VisualBasic.Trim(Mid(l, 112, 70))
                drow(8) = Microsoft.VisualBasic.Trim(Mid(l, 182, 2))
                ' The two weight-like fields are rebuilt from separate integer and fraction parts.
                ' For example, characters 209-219 "00000001234" and 220-222 "500" are joined as
                ' "00000001234.500" before gen.FormatNumber is applied.
                drow(9) = gen.FormatNumber(Microsoft.VisualBasic.Trim(Mid(l, 237, 18)), "3")
                drow(10) = gen.FormatNumber(Microsoft.VisualBasic.Trim(Mid(l, 209, 11)) & "." & Microsoft.VisualBasic.Trim(Mid(l, 220, 3)), "1")
                drow(11) = gen.FormatNumber(Microsoft.VisualBasic.Trim(Mid(l, 223, 11)) & "." & Microsoft.VisualBasic.Trim(Mid(l, 234, 3)), "1")
                drow(12) = Microsoft.VisualBasic.Trim(Mid(l, 255, 10))
                drow(13) = usr
                verDT.Rows.Add(drow)
            ElseIf Len(l) = 101 Then
                drow = verDT1.NewRow()

                drow(0) = Microsoft.VisualBasic.Trim(Mid(l, 6, 17))
                drow(1) = Microsoft.VisualBasic.Trim(Mid(l, 1, 5))

                ' The date is stored as YYYYMMDD at characters 23-30. The time at 31-38 may
                ' contain colons, which are removed before the time is rebuilt. Both "12:30:45"
                ' and "123045  " therefore give "12:30:45".
                sYear = Mid(l, 23, 4)
                sMonth = Mid(l, 27, 2)
                sDay = Mid(l, 29, 2)
                Dim tarr As String = Mid(l, 31, 8)
                tarr = Replace(tarr, ":", "")
                sTime = Mid(tarr, 1, 2) & ":" & Mid(tarr, 3, 2) & ":" & Mid(tarr, 5, 2)

                ' The timestamp is assembled as "yyyy-MM-dd HH:mm:ss" text. The digits themselves
                ' are never validated.
                drow(2) = sYear & "-" & sMonth & "-" & sDay & " " & sTime
                drow(3) = Microsoft.VisualBasic.Trim(Mid(l, 55, 5))
                drow(4) = Microsoft.VisualBasic.Trim(Mid(l, 60, 5))
                drow(5) = Microsoft.VisualBasic.Trim(Mid(l, 65, 5))
                ' A blank count field is stored as "0" rather than an empty string. The same rule
                ' applies to the next two fields.
                If Microsoft.VisualBasic.Trim(Mid(l, 70, 5)) = "" Then
                    drow(6) = "0"
                Else
                    drow(6) = Microsoft.VisualBasic.Trim(Mid(l, 70, 5))
                End If
                If Microsoft.VisualBasic.Trim(Mid(l, 75, 5)) = "" Then
                    drow(7) = "0"
                Else
                    drow(7) = Microsoft.VisualBasic.Trim(Mid(l, 75, 5))
                End If
                If Microsoft.VisualBasic.Trim(Mid(l, 80, 5)) = "" Then
                    drow(8) = "0"
                Else
                    drow(8) = Microsoft.VisualBasic.Trim(Mid(l, 80, 5))
                End If
                ' The integer part is read from characters 86-93 and the fraction from 94-96.
                ' Character 85 is not read at all.
                drow(9) = gen.FormatNumber(Microsoft.VisualBasic.Trim(Mid(l, 86, 8)) & "." & Microsoft.VisualBasic.Trim(Mid(l, 94, 3)), "1")
                drow(10) = Microsoft.VisualBasic.Trim(Mid(l, 97, 3))
                drow(11) = Microsoft.VisualBasic.Trim(Mid(l, 100, 1))
                drow(12) = Microsoft.VisualBasic.Trim(Mid(l, 101, 1))
                verDT1.Rows.Add(drow)
            ElseIf Len(l) = 234 Then
                SqlConn = Conn.OpenConnection(StrConn)
                If Conn.SelectData("Select * from shipagent Where tax_id = '" & Microsoft.VisualBasic.Trim(Mid(l, 20, 17)).Replace("'", "''") & "'", "ship", SqlConn) <= 0 Then
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & _
                                                   Microsoft.VisualBasic.Trim(Mid(l, 20, 17)).Replace("'", "''") & "','" & Microsoft.VisualBasic.Trim(Mid(l, 20, 17)).Replace("'", "''") & "','" & Microsoft.VisualBasic.Trim(Mid(l, 20, 17)).Replace("'", "''") & "','000000')", SqlConn)
                End If
                Conn.CloseConnection(SqlConn)

                SetgridHeaderStyle(dghead)
                drow = verDT.NewRow()
                SqlConn = Conn.OpenConnection(StrConn)
                If Conn.SelectData("Select * from callsign Where callsign = '" & Microsoft.VisualBasic.Trim(Mid(l, 37, 35)).Replace("'", "''") & "'", "callsign", SqlConn) > 0 Then
                    drow(0) = Microsoft.VisualBasic.Trim(Mid(l, 37, 35))
                Else
                    MsgBox("Callsign ไม่มีอยู่ใน Master Callsign")
                    drow(0) = ""
                End If
                Conn.CloseConnection(SqlConn)
                drow(1) = Mid(l, 16, 2)
                If Conn.SelectData("Select * from shipagent Where tax_id = '" & Microsoft.VisualBasic.Trim(Mid(l, 20, 17)).Replace("'", "''") & "'", "shipagent", SqlConn) > 0 Then
                    drow(2) = Microsoft.VisualBasic.Trim(Mid(l, 20, 17))
                Else
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & _
                                                   Microsoft.VisualBasic.Trim(Mid(l, 20, 17)).Replace("'", "''") & "','" & Microsoft.VisualBasic.Trim(Mid(l, 20, 17)).Replace("'", "''") & "','" & Microsoft.VisualBasic.Trim(Mid(l, 20, 17)).Replace("'", "''") & "','000000')", SqlConn)

                    drow(2) = Microsoft.VisualBasic.Trim(Mid(l, 20, 17))
                End If

                drow(3) = ""
                drow(4) = Microsoft.VisualBasic.Trim(Mid(l, 14, 2))
                drow(5) = Mid(l, 18, 2)
                drow(6) = Microsoft.VisualBasic.Trim(Mid(l, 72, 35))
                drow(7) = Mid(l, 107, 35)
                drow(8) = Mid(l, 167, 2)
                ' Each decimal is split into 8 integer digits and 3 fraction digits. For example,
                ' characters 191-198 and 199-201 give "00001234.250".
                drow(9) = gen.FormatNumber(Mid(l, 191, 8) & "." & Mid(l, 199, 3), "1")
                drow(10) = gen.FormatNumber(Mid(l, 169, 8) & "." & Mid(l, 177, 3), "1")
                drow(11) = gen.FormatNumber(Mid(l, 180, 8) & "." & Mid(l, 188, 3), "1")
                drow(12) = ""
                drow(13) = usr
                verDT.Rows.Add(drow)
            ElseIf Len(l) = 97 Then
                drow = verDT1.NewRow()

                drow(0) = Microsoft.VisualBasic.Trim(Mid(l, 19, 17))
                drow(1) = Mid(l, 14, 5)

                sYear = Mid(l, 36, 4)
                sMonth = Mid(l, 40, 2)
                sDay = Mid(l, 42, 2)
                sTime = Mid(l, 44, 2)
                sMinute = Mid(l, 46, 2)
                sSecond = Mid(l, 48, 2)

                drow(2) = sYear & "-" & sMonth & "-" & sDay & " " & sTime & ":" & sMinute & ":" & sSecond
                drow(3) = ""
                drow(4) = Microsoft.VisualBasic.Trim(Mid(l, 60, 5))
                drow(5) = ""
                If Microsoft.VisualBasic.Trim(Mid(l, 65, 5)) = "" Then
                    drow(6) = "0"
                Else
                    drow(6) = Microsoft.VisualBasic.Trim(Mid(l, 65, 5))
                End If
                If Microsoft.VisualBasic.Trim(Mid(l, 70, 5)) = "" Then
                    drow(7) = "0"
                Else
                    drow(7) = Microsoft.VisualBasic.Trim(Mid(l, 70, 5))
                End If
                ' The third count field in this layout is 6 characters wide (75-80), not 5.
                If Microsoft.VisualBasic.Trim(Mid(l, 75, 6)) = "" Then
                    drow(8) = "0"
                Else
                    drow(8) = Microsoft.VisualBasic.Trim(Mid(l, 75, 6))
                End If
                drow(9) = gen.FormatNumber(Microsoft.VisualBasic.Trim(Mid(l, 81, 8)) & "." & Microsoft.VisualBasic.Trim(Mid(l, 89, 3)), "1")
                drow(10) = Microsoft.VisualBasic.Trim(Mid(l, 92, 3))
                drow(11) = Microsoft.VisualBasic.Trim(Mid(l, 95, 2))
                drow(12) = Microsoft.VisualBasic.Trim(Mid(l, 97, 1))
                verDT1.Rows.Add(drow)

            Else
                MsgBox("Import File Not Match in Layout !!!")
                emtryGrid()
                Exit Sub

            End If
        Next l

        ' Only column index 3 of the header grid and columns 0, 2 and 3 of the detail grid are
        ' made editable after binding. The port label is always "1 Port" for this layout.
        dghead.DataSource = verDT
        dghead.Columns(3).ReadOnly = False
        dgdetail.DataSource = verDT1
        dgdetail.Columns(0).ReadOnly = False
        dgdetail.Columns(2).ReadOnly = False
        dgdetail.Columns(3).ReadOnly = False
        lbDet.Text = "1 Port"

    End Sub

    ''' <summary>
    ''' Reads the file with Visual Basic file I/O and does no line-length check. Each non-blank line
    ''' yields exactly one header row and one matching detail row. Unlike ImportCusrep, the
    ''' shipagent is looked up by shipagent_code and is never inserted.
    ''' </summary>
    Private Sub ImportCusrep_edi(ByVal path As String)
        Dim wfile As New Cls_WriteFile
        Dim portp As String = ""
        Dim strInBoard As String = ""
        Dim portd As String = ""
        Dim ins As Integer = 0
        Dim strTmp As String
        Dim drow As DataRow
        Dim drowdet As DataRow
        Dim usr As String = ""

        SqlConn = Conn.OpenConnection(StrConn)
        Try
            ds = Conn.SelectDataset("Select * from profile Where flag = '1'", "profile", SqlConn)
            dt = ds.Tables("profile")
            usr = dt.Rows(0)("xml_user_id").ToString
        Finally
            Conn.CloseConnection(SqlConn)
        End Try

        Dim verDT As New DataTable("HCUSREP")
        Dim verDT1 As New DataTable("DCUSREP")

        verDT.Columns.Add("col1", GetType(String))
        verDT.Columns.Add("col2", GetType(String))
        verDT.Columns.Add("col3", GetType(String))
        verDT.Columns.Add("col4", GetType(String))
        verDT.Columns.Add("col5", GetType(String))
        verDT.Columns.Add("col6", GetType(String))
        verDT.Columns.Add("col7", GetType(String))
        verDT.Columns.Add("col8", GetType(String))
        verDT.Columns.Add("col9", GetType(String))
        verDT.Columns.Add("col10", GetType(String))
        verDT.Columns.Add("col11", GetType(String))
        verDT.Columns.Add("col12", GetType(String))
        verDT.Columns.Add("col13", GetType(String))
        verDT.Columns.Add("col14", GetType(String))

        verDT1.Columns.Add("col1", GetType(String))
        verDT1.Columns.Add("col2", GetType(String))
        verDT1.Columns.Add("col3", GetType(String))
        verDT1.Columns.Add("col4", GetType(String))
        verDT1.Columns.Add("col5", GetType(String))
        verDT1.Columns.Add("col6", GetType(String))
        verDT1.Columns.Add("col7", GetType(String))
        verDT1.Columns.Add("col8", GetType(String))
        verDT1.Columns.Add("col9", GetType(String))
        verDT1.Columns.Add("col10", GetType(String))
        verDT1.Columns.Add("col11", GetType(String))
        verDT1.Columns.Add("col12", GetType(String))
        verDT1.Columns.Add("col13", GetType(String))

        ' portchk counts the lines turned into rows and becomes the port count shown in lbDet.
        Dim fnum As Short
        Dim portchk As Integer = 0

        ' If the file does not exist, the loop is skipped, the empty tables are still bound, and
        ' the label reads "0 Port".
        If System.IO.File.Exists(path) = True Then
            fnum = FreeFile()
            FileOpen(fnum, path, OpenMode.Input, OpenAccess.Read)
            Try
            Do While Not EOF(fnum)
                strTmp = LineInput(fnum)
                ' A blank line ends reading, just as in ImportCusrep.
                If Microsoft.VisualBasic.Trim(strTmp) = "" Then
                    Exit Do
                End If
                portchk = portchk + 1
                drow = verDT.NewRow()
                SqlConn = Conn.OpenConnection(StrConn)
                ' The callsign is 7 characters at position 25. When it is missing from the master,
                ' the message names it and col1 is left empty.
                If Conn.SelectData("Select * from callsign Where callsign = '" & Microsoft.VisualBasic.Trim(Mid(strTmp, 25, 7)).Replace("'", "''") & "'", "callsign", SqlConn) > 0 Then
                    drow(0) = Microsoft.VisualBasic.Trim(Mid(strTmp, 25, 7))
                Else
                    MsgBox("Callsign = " & Microsoft.VisualBasic.Trim(Mid(strTmp, 25, 7)) & " ไม่มีอยู่ใน Master Callsign")
                    drow(0) = ""
                End If
                Conn.CloseConnection(SqlConn)
                drow(1) = Mid(strTmp, 225, 2)
                SqlConn = Conn.OpenConnection(StrConn)
                ' The shipagent code is characters 2-14, taken untrimmed. A match supplies the tax
                ' id and branch; with no match, both are left empty.
                ds = Conn.SelectDataset("Select * from shipagent Where shipagent_code = '" & Mid(strTmp, 2, 13).Replace("'", "''") & "'", "ship", SqlConn)
                dt = ds.Tables("ship")
                If dt.Rows.Count = 0 Then
                    drow(2) = ""
                    drow(3) = ""
                Else
                    drow(2) = dt.Rows(0)("tax_id").ToString
                    drow(3) = dt.Rows(0)("shipagent_branch").ToString
                End If

                Conn.CloseConnection(SqlConn)
                drow(4) = Mid(strTmp, 1, 1)
                drow(5) = ""
                drow(6) = Mid(strTmp, 50, 35)
                drow(7) = Mid(strTmp, 85, 35)
                drow(8) = Mid(strTmp, 157, 2)
                ' Trim is applied to the joined string, so spaces inside the 12-digit integer part
                ' (173-184) or the 3-digit fraction (185-187) stay in the value.
                drow(9) = gen.FormatNumber(Microsoft.VisualBasic.Trim(Mid(strTmp, 173, 12) & "." & Mid(strTmp, 185, 3)), "1")
                ' A blank field gives "0". Otherwise CDec parses the text, which drops leading
                ' zeros, so "0001250" becomes "1250" before formatting. Non-numeric text makes
                ' CDec throw, and the Finally block then closes the file.
                If Microsoft.VisualBasic.Trim(Mid(strTmp, 159, 7)) = "" Then
                    drow(10) = "0"
                Else
                    drow(10) = gen.FormatNumber(CStr(CDec(Microsoft.VisualBasic.Trim(Mid(strTmp, 159, 7)))), "1")
                End If
                If Microsoft.VisualBasic.Trim(Mid(strTmp, 166, 7)) = "" Then
                    drow(11) = "0"
                Else
                    drow(11) = gen.FormatNumber(CStr(CDec(Microsoft.VisualBasic.Trim(Mid(strTmp, 166, 7)))), "1")
                End If
                drow(12) = ""
                drow(13) = usr
                verDT.Rows.Add(drow)

                Dim str_date As String
                Dim str_time As String
                ' The detail row takes characters 15-24 as col1. It takes the date from 128-135 as
                ' YYYYMMDD and the time from 136-139 as hhmm, with seconds fixed at "00"; for
                ' example, "0930" becomes "09:30:00".
                drowdet = verDT1.NewRow()
                drowdet(0) = Microsoft.VisualBasic.Trim(Mid(strTmp, 15, 10))
                drowdet(1) = Mid(strTmp, 145, 5)
                str_date = Mid(strTmp, 128, 8)
                str_time = Microsoft.VisualBasic.Trim(Mid(strTmp, 136, 4))
                str_time = Mid(str_time, 1, 2) & ":" & Mid(str_time, 3, 2) & ":" & "00"

                drowdet(2) = Mid(str_date, 1, 4) & "-" & Mid(str_date, 5, 2) & "-" & Mid(str_date, 7, 2) & " " & str_time
                drowdet(3) = ""
                drowdet(4) = Mid(strTmp, 152, 5)
                drowdet(5) = ""
                drowdet(6) = Mid(strTmp, 188, 4)
                ' Col8, col12 and col13 get the fixed values "0", "2" and "Y" because this layout
                ' has no source field for them.
                drowdet(7) = "0"
                drowdet(8) = Mid(strTmp, 192, 5)
                drowdet(9) = gen.FormatNumber(Microsoft.VisualBasic.Trim(Mid(strTmp, 197, 12) & "." & Mid(strTmp, 209, 3)), "1")
                drowdet(10) = Mid(strTmp, 212, 3)
                drowdet(11) = "2"
                drowdet(12) = "Y"
                verDT1.Rows.Add(drowdet)
            Loop

            Finally
                FileClose(fnum)
                Conn.CloseConnection(SqlConn)
            End Try
        End If

        dghead.DataSource = verDT
        dghead.Columns(3).ReadOnly = False
        dgdetail.DataSource = verDT1
        dgdetail.Columns(0).ReadOnly = False
        dgdetail.Columns(2).ReadOnly = False
        dgdetail.Columns(3).ReadOnly = False
        ' The label shows how many lines were turned into rows, for example "3 Port" after three
        ' lines.
        lbDet.Text = portchk.ToString & " Port"

    End Sub


End Class
