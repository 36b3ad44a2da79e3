' Reads a fixed-width text file whose records are told apart only by their character length, and
' loads it into two editable grids. Header records of 176 or 162 characters fill HSAOPER, shown in
' dghead, and detail records of 59 or 67 characters fill DSAOPER, shown in dgdetail. While
' parsing, each party tax id is looked up in the shipagent table and inserted with branch 000000
' when absent. Callsigns and port codes are checked against their master tables, and the user id
' comes from the active profile row. Every file value placed in SQL passes through SqlText, and
' connections are opened and closed around each group of queries.
Partial Public Class frmImportXML
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Doubles each single quote so a value can sit inside a single-quoted SQL literal; for example
    ''' AB'C becomes AB''C.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Parsing stops at the first blank line and aborts at the first record of unknown length. The
    ''' new tables are bound to the grids only after the loop finishes, so an aborted import never
    ''' shows them.
    ''' </summary>
    Private Sub ImportSAOPER(ByVal path As String)
        ' CRLF and LF become CR and the text is split on carriage returns, so CR, CRLF and LF
        ' files all give one record per element. Lengths are counted in characters after decoding
        ' with code page 874, not in bytes.
        Dim sTmp As String = My.Computer.FileSystem.ReadAllText(path, System.Text.Encoding.GetEncoding(874)).Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)
        Dim rowX As DataRow
        Dim companyTaxNo, day As String
        Dim Imdgx As DataGridViewCell
        Dim rsRowX As DataGridViewRow
        Dim DSAOPER As DataTable
        Dim FirstIn As String
        Dim HSAOPER As DataTable
        Dim Arr() As String

        Dim strHouseBlNo, month As String
        Dim idx As Integer

        Dim strVslsn, username, year2 As String
        ' A trailing CR gives an empty last element, which the blank check below treats as the end
        ' of the data.
        Arr = sTmp.Split(vbCr)
        day = "" : month = "" : year2 = "" : FirstIn = "" : strHouseBlNo = "" : strVslsn = "" : username = "" : companyTaxNo = ""
        SqlConn = Conn.OpenConnection(StrConn)
        ' Only the first profile row with flag '1' is used; if there is none, dt.Rows(0) throws
        ' and the import fails before any record is read.
        ds = Conn.SelectDataset("Select * from profile Where flag = '1'", "profile", SqlConn)
        Conn.CloseConnection(SqlConn)
        dt = ds.Tables("profile")
        username = dt.Rows(0)("xml_user_id").ToString
        companyTaxNo = dt.Rows(0)("company_tax_no").ToString

        ' Header columns by index: 0 and 2 come from the record, 1 is the callsign, 3 is blank,
        ' 4/5 are the first party tax id and branch, 6/7 the second, 8 the date, 9 the port and 10
        ' the user id.
        HSAOPER = New DataTable("HSAOPER")
        HSAOPER.Columns.Add("col1", GetType(String))
        HSAOPER.Columns.Add("col2", GetType(String))
        HSAOPER.Columns.Add("col3", GetType(String))
        HSAOPER.Columns.Add("col4", GetType(String))
        HSAOPER.Columns.Add("col5", GetType(String))
        HSAOPER.Columns.Add("col6", GetType(String))
        HSAOPER.Columns.Add("col7", GetType(String))
        HSAOPER.Columns.Add("col8", GetType(String))
        HSAOPER.Columns.Add("col9", GetType(String))
        HSAOPER.Columns.Add("col10", GetType(String))
        HSAOPER.Columns.Add("col11", GetType(String))

        DSAOPER = New DataTable("DSAOPER")
        DSAOPER.Columns.Add("col1", GetType(String))
        DSAOPER.Columns.Add("col2", GetType(String))
        DSAOPER.Columns.Add("col3", GetType(String))
        DSAOPER.Columns.Add("col4", GetType(String))
        DSAOPER.Columns.Add("col5", GetType(String))
        DSAOPER.Columns.Add("col6", GetType(String))
        DSAOPER.Columns.Add("col7", GetType(String))
        DSAOPER.Columns.Add("col8", GetType(String))
        DSAOPER.Columns.Add("col9", GetType(String))
        Conn.CloseConnection(SqlConn)
        ' idx counts detail records only and feeds the label after the loop.
        idx = 0
        For Each row In Arr
            ' Because of Trim, a line of only spaces also ends the import instead of failing the
            ' length check, and any records after it are ignored.
            If Trim(row) = "" Then
                Exit For
            End If
            ' The 176-character header uses 1-based Mid positions: 14-30, 31-47 party one tax id,
            ' 48-53 its branch, 54-70 party two tax id, 71-76 its branch, 77-111 callsign,
            ' 112-128, 129-136 date, 137-141 port. Length is measured untrimmed, so trailing
            ' spaces count.
            If Len(row) = 176 Then
                SqlConn = Conn.OpenConnection(StrConn)
                ' Both party tax ids are registered up front on one connection; a missing one is
                ' inserted with the same value as code, tax id and company tax id, and branch
                ' 000000.
                If Conn.SelectData("Select * from shipagent Where tax_id = '" & SqlText(Trim(Mid(row, 31, 17))) & "'", "ship", SqlConn) <= 0 Then
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & SqlText(Trim(Mid(row, 31, 17))) & "','" & SqlText(Trim(Mid(row, 31, 17))) & "','" & SqlText(Trim(Mid(row, 31, 17))) & "','000000')", SqlConn)
                End If
                If Conn.SelectData("Select * from shipagent Where tax_id = '" & SqlText(Trim(Mid(row, 54, 17))) & "'", "ship", SqlConn) <= 0 Then
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & SqlText(Trim(Mid(row, 54, 17))) & "','" & SqlText(Trim(Mid(row, 54, 17))) & "','" & SqlText(Trim(Mid(row, 54, 17))) & "','000000')", SqlConn)
                End If
                Conn.CloseConnection(SqlConn)


                SetgridHeaderStyle(dghead)
                rowX = HSAOPER.NewRow()
                rowX(0) = Trim(Mid(row, 112, 17))
                SqlConn = Conn.OpenConnection(StrConn)
                ' An unknown callsign shows a message once for each such record and leaves column
                ' 1 blank instead of stopping the import.
                If Conn.SelectData("Select * from callsign Where callsign = '" & SqlText(Trim(Mid(row, 77, 35))) & "'", "callsign", SqlConn) > 0 Then
                    rowX(1) = Trim(Mid(row, 77, 35))
                Else
                    MsgBox("Callsign ไม่มีอยู่ใน Master Callsign")
                    rowX(1) = ""

                End If


                Conn.CloseConnection(SqlConn)

                rowX(2) = Trim(Mid(row, 14, 17))
                rowX(3) = ""

                SqlConn = Conn.OpenConnection(StrConn)
                ' When the tax id is found, the branch is read from the record; otherwise the row
                ' is inserted and the branch is set to 000000.
                If Conn.SelectData("Select * from shipagent Where tax_id = '" & SqlText(Trim(Mid(row, 31, 17))) & "'", "shipagent", SqlConn) > 0 Then
                    rowX(4) = Trim(Mid(row, 31, 17))
                    rowX(5) = Trim(Mid(row, 48, 6))
                Else
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & SqlText(Trim(Mid(row, 31, 17))) & "','" & SqlText(Trim(Mid(row, 31, 17))) & "','" & SqlText(Trim(Mid(row, 31, 17))) & "','000000')", SqlConn)
                    rowX(4) = Trim(Mid(row, 31, 17))
                    rowX(5) = "000000"
                End If
                Conn.CloseConnection(SqlConn)

                SqlConn = Conn.OpenConnection(StrConn)
                If Conn.SelectData("Select * from shipagent Where tax_id = '" & SqlText(Trim(Mid(row, 54, 17))) & "'", "shipagent", SqlConn) > 0 Then
                    rowX(6) = Trim(Mid(row, 54, 17))
                    rowX(7) = Trim(Mid(row, 71, 6))
                Else
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & SqlText(Trim(Mid(row, 54, 17))) & "','" & SqlText(Trim(Mid(row, 54, 17))) & "','" & SqlText(Trim(Mid(row, 54, 17))) & "','000000')", SqlConn)
                    rowX(6) = Trim(Mid(row, 54, 17))
                    rowX(7) = "000000"
                End If
                Conn.CloseConnection(SqlConn)
                ' The eight characters YYYYMMDD are copied untrimmed and become YYYY-MM-DD
                ' 00:00:00.
                year2 = Mid(row, 129, 4)
                month = Mid(row, 133, 2)
                day = Mid(row, 135, 2)
                rowX(8) = year2 & "-" & month & "-" & day & " 00:00:00"

                SqlConn = Conn.OpenConnection(StrConn)
                ' An unknown port code leaves column 9 blank with no message.
                If Conn.SelectData("Select * from port Where port_code = '" & SqlText(Trim(Mid(row, 137, 5))) & "'", "port", SqlConn) > 0 Then
                    rowX(9) = Trim(Mid(row, 137, 5))
                Else
                    rowX(9) = ""
                End If
                Conn.CloseConnection(SqlConn)
                rowX(10) = username
                HSAOPER.Rows.Add(rowX)
            ElseIf Len(row) = 59 Then
                idx += 1
                rowX = DSAOPER.NewRow()
                SqlConn = Conn.OpenConnection(StrConn)
                If Conn.SelectData("Select * from shipagent Where tax_id = '" & SqlText(Trim(Mid(row, 1, 17))) & "'", "shipagent", SqlConn) > 0 Then
                    rowX(0) = Trim(Mid(row, 1, 17))
                Else
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & SqlText(Trim(Mid(row, 1, 17))) & "','" & SqlText(Trim(Mid(row, 1, 17))) & "','" & SqlText(Trim(Mid(row, 1, 17))) & "','000000')", SqlConn)
                    rowX(0) = Trim(Mid(row, 1, 17))
                End If
                Conn.CloseConnection(SqlConn)

                rowX(1) = Trim(Mid(row, 18, 6))
                rowX(2) = Trim(Mid(row, 24, 5))
                rowX(3) = Trim(Mid(row, 29, 6))
                ' The integer and fraction parts are joined before formatting, so 00001234 and 500
                ' give 00001234.500, which is passed to gen.FormatNumber with "1".
                rowX(4) = gen.FormatNumber(Trim(Mid(row, 35, 8)) & "." & Trim(Mid(row, 43, 3)), "1")
                rowX(5) = Trim(Mid(row, 46, 3))
                rowX(6) = gen.FormatNumber(Trim(Mid(row, 49, 8)), "3")
                rowX(7) = Trim(Mid(row, 57, 2))
                rowX(8) = Trim(Mid(row, 59, 1))
                DSAOPER.Rows.Add(rowX)
            ElseIf Len(row) = 162 Then

                SqlConn = Conn.OpenConnection(StrConn)
                If Conn.SelectData("Select * from shipagent Where tax_id = '" & SqlText(Trim(Mid(row, 31, 17))) & "'", "ship", SqlConn) <= 0 Then
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & SqlText(Trim(Mid(row, 31, 17))) & "','" & SqlText(Trim(Mid(row, 31, 17))) & "','" & SqlText(Trim(Mid(row, 31, 17))) & "','000000')", SqlConn)
                End If
                If Conn.SelectData("Select * from shipagent Where tax_id = '" & SqlText(Trim(Mid(row, 48, 17))) & "'", "ship", SqlConn) <= 0 Then
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & SqlText(Trim(Mid(row, 48, 17))) & "','" & SqlText(Trim(Mid(row, 48, 17))) & "','" & SqlText(Trim(Mid(row, 48, 17))) & "','000000')", SqlConn)
                End If
                Conn.CloseConnection(SqlConn)

                SetgridHeaderStyle(dghead)
                rowX = HSAOPER.NewRow()
                rowX(0) = Trim(Mid(row, 100, 17))
                SqlConn = Conn.OpenConnection(StrConn)
                If Conn.SelectData("Select * from callsign Where callsign = '" & SqlText(Trim(Mid(row, 65, 35))) & "'", "callsign", SqlConn) > 0 Then
                    rowX(1) = Trim(Mid(row, 65, 35))
                Else
                    MsgBox("Callsign ไม่มีอยู่ใน Master Callsign")
                    rowX(1) = ""
                End If
                Conn.CloseConnection(SqlConn)


                ' Unlike the 176 layout, this value keeps its padding spaces.
                rowX(2) = Mid(row, 14, 17)
                rowX(3) = ""
                SqlConn = Conn.OpenConnection(StrConn)
                If Conn.SelectData("Select * from shipagent Where tax_id = '" & SqlText(Trim(Mid(row, 31, 17))) & "'", "shipagent", SqlConn) > 0 Then
                    rowX(4) = Trim(Mid(row, 31, 17))
                Else
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & SqlText(Trim(Mid(row, 31, 17))) & "','" & SqlText(Trim(Mid(row, 31, 17))) & "','" & SqlText(Trim(Mid(row, 31, 17))) & "','000000')", SqlConn)
                    rowX(4) = Trim(Mid(row, 31, 17))
                End If
                Conn.CloseConnection(SqlConn)

                rowX(5) = "000000"
                SqlConn = Conn.OpenConnection(StrConn)
                If Conn.SelectData("Select * from shipagent Where tax_id = '" & SqlText(Trim(Mid(row, 48, 17))) & "'", "shipagent", SqlConn) > 0 Then
                    rowX(6) = Trim(Mid(row, 48, 17))
                Else
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & SqlText(Trim(Mid(row, 48, 17))) & "','" & SqlText(Trim(Mid(row, 48, 17))) & "','" & SqlText(Trim(Mid(row, 48, 17))) & "','000000')", SqlConn)
                    rowX(6) = Trim(Mid(row, 48, 17))
                End If
                Conn.CloseConnection(SqlConn)
                rowX(7) = "000000"
                year2 = Mid(row, 117, 4)
                month = Mid(row, 121, 2)
                day = Mid(row, 123, 2)
                rowX(8) = year2 & "-" & month & "-" & day & " 00:00:00"

                SqlConn = Conn.OpenConnection(StrConn)
                If Conn.SelectData("Select * from port Where port_code = '" & SqlText(Trim(Mid(row, 125, 5))) & "'", "port", SqlConn) > 0 Then
                    rowX(9) = Trim(Mid(row, 125, 5))
                Else
                    rowX(9) = ""
                End If
                Conn.CloseConnection(SqlConn)

                rowX(10) = username
                HSAOPER.Rows.Add(rowX)
            ElseIf Len(row) = 67 Then
                idx += 1
                rowX = DSAOPER.NewRow()
                SqlConn = Conn.OpenConnection(StrConn)
                If Conn.SelectData("Select * from shipagent Where tax_id = '" & SqlText(Trim(Mid(row, 14, 17))) & "'", "shipagent", SqlConn) > 0 Then
                    rowX(0) = Trim(Mid(row, 14, 17))
                Else
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & SqlText(Trim(Mid(row, 14, 17))) & "','" & SqlText(Trim(Mid(row, 14, 17))) & "','" & SqlText(Trim(Mid(row, 14, 17))) & "','000000')", SqlConn)
                    rowX(0) = Trim(Mid(row, 14, 17))
                End If
                Conn.CloseConnection(SqlConn)

                rowX(1) = ""
                rowX(2) = Mid(row, 31, 5)
                rowX(3) = Mid(row, 36, 6)
                ' This uses the same decimal joining as the 59 layout, but without Trim, so spaces
                ' inside the 8- or 3-character parts reach gen.FormatNumber.
                rowX(4) = gen.FormatNumber(Mid(row, 42, 8) & "." & Mid(row, 50, 3), "1")
                rowX(5) = Mid(row, 53, 3)
                rowX(6) = gen.FormatNumber(Mid(row, 56, 8), "3")
                rowX(7) = ""
                rowX(8) = Mid(row, 67, 1)
                DSAOPER.Rows.Add(rowX)
            Else
                ' One record of any other length aborts the whole file, even after earlier records
                ' have parsed; shipagent rows inserted up to that point stay in the database.
                MsgBox("Import File Not Match in Layout !!!")
                emtryGrid()
                Exit Sub
            End If
        Next
        ' Only columns 0, 2 and 8 of the header grid and columns 4 and 6 of the detail grid are
        ' made editable; the rest keep the grid's defaults.
        dghead.DataSource = HSAOPER
        dghead.Columns(0).ReadOnly = False
        dghead.Columns(2).ReadOnly = False
        dghead.Columns(8).ReadOnly = False
        dgdetail.DataSource = DSAOPER
        dgdetail.Columns(4).ReadOnly = False
        dgdetail.Columns(6).ReadOnly = False
        ' The count covers detail records from both detail layouts, not header records.
        lbDet.Text = idx.ToString & " Opt Tax Id.(s)"
    End Sub
End Class
