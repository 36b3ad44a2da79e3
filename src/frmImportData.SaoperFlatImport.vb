Imports System.Data.SqlClient
Partial Public Class frmImportData
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Doubles each single quote so a value can sit inside a quoted SQL literal, e.g. O'Neil
    ''' becomes O''Neil.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Parses a fixed-width manifest file into a header table and a detail table, then binds them
    ''' to dghead and dgdetail. Each line's exact character count picks its layout: 176 and 162 are
    ''' header layouts, and 59 and 67 are detail layouts. Detail rows are not linked to any header
    ''' row, so the two kinds of line may appear in any order.
    ''' </summary>
    Private Sub ImportSAOPER(ByVal path As String)
        ' Code page 874 is the Thai code page the manifest files use, so Len counts decoded
        ' characters when matching layout widths.
        Dim sTmp As String = My.Computer.FileSystem.ReadAllText(path, System.Text.Encoding.GetEncoding(874))
        ' CRLF and LF become CR and the text is split on CR, so CR, CRLF and LF line breaks each
        ' give one entry per line.
        sTmp = sTmp.Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)
        Dim ss() As String = sTmp.Split(Chr(13))
        Dim day As String = ""
        Dim month As String = ""
        Dim year As String = ""
        Dim port_time As String = ""
        Dim cur_conen As String = ""
        Dim year_conen As String = ""
        Dim uname As String = ""
        Dim taxid As String = ""

        ' SqlConn, ds and dt are form-level fields shared with other code. They are overwritten
        ' here, and SqlConn is reopened and closed around each later lookup.
        SqlConn = Conn.OpenConnection(StrConn)
        ' Needs at least one profile row with flag '1', or Rows(0) throws before any line is read.
        ds = Conn.SelectDataset("Select * from profile Where flag = '1'", "profile", SqlConn)
        Conn.CloseConnection(SqlConn)
        dt = ds.Tables("profile")
        ' uname ends up in the last column of every header row, whichever header layout the line
        ' uses.
        uname = dt.Rows(0)("xml_user_id").ToString
        taxid = dt.Rows(0)("company_tax_no").ToString

        ' Column order is fixed. The ReadOnly indexes set after the loop rely on it.
        Dim dtshippingH As New DataTable("HSAOPER")
        ' The eleven header columns are filled by position from either header layout, so both
        ' layouts must write the same meaning to the same index.
        dtshippingH.Columns.Add("col1", GetType(String))
        dtshippingH.Columns.Add("col2", GetType(String))
        dtshippingH.Columns.Add("col3", GetType(String))
        dtshippingH.Columns.Add("col4", GetType(String))
        dtshippingH.Columns.Add("col5", GetType(String))
        dtshippingH.Columns.Add("col6", GetType(String))
        dtshippingH.Columns.Add("col7", GetType(String))
        dtshippingH.Columns.Add("col8", GetType(String))
        dtshippingH.Columns.Add("col9", GetType(String))
        dtshippingH.Columns.Add("col10", GetType(String))
        dtshippingH.Columns.Add("col11", GetType(String))

        ' The nine detail columns are filled by position from both detail widths. Width 67 leaves
        ' columns 1 and 7 blank because it has no such fields.
        Dim dtshippingD As New DataTable("DSAOPER")
        dtshippingD.Columns.Add("col1", GetType(String))
        dtshippingD.Columns.Add("col2", GetType(String))
        dtshippingD.Columns.Add("col3", GetType(String))
        dtshippingD.Columns.Add("col4", GetType(String))
        dtshippingD.Columns.Add("col5", GetType(String))
        dtshippingD.Columns.Add("col6", GetType(String))
        dtshippingD.Columns.Add("col7", GetType(String))
        dtshippingD.Columns.Add("col8", GetType(String))
        dtshippingD.Columns.Add("col9", GetType(String))
        Conn.CloseConnection(SqlConn)
        ' Counts detail lines (59 and 67 wide) only. It feeds the label text at the end.
        Dim i As Integer = 0
        ' Each width test is an exact match on decoded characters, so trailing padding counts. A
        ' line shortened by one space falls into the layout-mismatch branch.
        For Each ln As String In ss
            ' A blank or whitespace-only line ends the whole import, including the empty entry
            ' after a final CR. Lines after it are ignored.
            If Trim(ln) = "" Then
                ' This test runs before the width checks, so a 59-character line made only of
                ' spaces also ends the loop instead of becoming a detail row.
                Exit For
            ElseIf Len(ln) = 176 Then
                SqlConn = Conn.OpenConnection(StrConn)
                ' Unknown agents are registered first, so the lookups below normally find them and
                ' keep the branch from the file.
                Dim checkship1 As Boolean = Conn.SelectData("Select * from shipagent Where tax_id = '" & SqlText(Trim(Mid(ln, 31, 17))) & "'", "ship", SqlConn) > 0
                If checkship1 = False Then
                    ' A new agent gets its tax id as code, tax id and company tax id, with branch
                    ' 000000.
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & SqlText(Trim(Mid(ln, 31, 17))) & "','" & SqlText(Trim(Mid(ln, 31, 17))) & "','" & SqlText(Trim(Mid(ln, 31, 17))) & "','000000')", SqlConn)
                End If
                ' In the 176 layout the first party's tax id is at 31-47 with its branch at 48-53.
                ' The second party's tax id is at 54-70 with its branch at 71-76.
                Dim checkship4 As Boolean = Conn.SelectData("Select * from shipagent Where tax_id = '" & SqlText(Trim(Mid(ln, 54, 17))) & "'", "ship", SqlConn) > 0
                If checkship4 = False Then
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & SqlText(Trim(Mid(ln, 54, 17))) & "','" & SqlText(Trim(Mid(ln, 54, 17))) & "','" & SqlText(Trim(Mid(ln, 54, 17))) & "','000000')", SqlConn)
                End If
                Conn.CloseConnection(SqlConn)
                'header 
                SetgridHeaderStyle(dghead)
                Dim ddr As DataRow = dtshippingH.NewRow
                ' Column 0 takes the trimmed 17 characters at 112-128.
                ddr(0) = Trim(Mid(ln, 112, 17))

                SqlConn = Conn.OpenConnection(StrConn)
                ' The callsign field is 35 characters wide (77-111) and is trimmed before both the
                ' lookup and the stored value.
                Dim check7 As Boolean = Conn.SelectData("Select * from callsign Where callsign = '" & SqlText(Trim(Mid(ln, 77, 35))) & "'", "callsign", SqlConn) > 0
                If check7 = True Then
                    ddr(1) = Trim(Mid(ln, 77, 35))
                Else
                    ' An unknown callsign only warns and leaves the column blank. The line is
                    ' still imported, and the message repeats for each such line.
                    MsgBox("Callsign ไม่มีอยู่ใน Master Callsign")
                    ddr(1) = ""
                End If
                Conn.CloseConnection(SqlConn)

                ddr(2) = Trim(Mid(ln, 14, 17))
                ddr(3) = ""
                SqlConn = Conn.OpenConnection(StrConn)
                ' Registration above usually makes this lookup succeed. The Else branch inserts
                ' again and forces branch 000000 instead of reading 48-53.
                Dim checkship2 As Boolean = Conn.SelectData("Select * from shipagent Where tax_id = '" & SqlText(Trim(Mid(ln, 31, 17))) & "'", "shipagent", SqlConn) > 0
                If checkship2 = True Then
                    ddr(4) = Trim(Mid(ln, 31, 17))
                    ddr(5) = Trim(Mid(ln, 48, 6))
                Else
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & SqlText(Trim(Mid(ln, 31, 17))) & "','" & SqlText(Trim(Mid(ln, 31, 17))) & "','" & SqlText(Trim(Mid(ln, 31, 17))) & "','000000')", SqlConn)
                    ddr(4) = Trim(Mid(ln, 31, 17))
                    ddr(5) = "000000"
                End If
                Conn.CloseConnection(SqlConn)
                SqlConn = Conn.OpenConnection(StrConn)
                Dim checkship3 As Boolean = Conn.SelectData("Select * from shipagent Where tax_id = '" & SqlText(Trim(Mid(ln, 54, 17))) & "'", "shipagent", SqlConn) > 0
                ' The second party's branch at 71-76 is used only when the lookup finds the tax
                ' id. Otherwise it becomes 000000, as for the first party.
                If checkship3 = True Then
                    ddr(6) = Trim(Mid(ln, 54, 17))
                    ddr(7) = Trim(Mid(ln, 71, 6))
                Else
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & SqlText(Trim(Mid(ln, 54, 17))) & "','" & SqlText(Trim(Mid(ln, 54, 17))) & "','" & SqlText(Trim(Mid(ln, 54, 17))) & "','000000')", SqlConn)
                    ddr(6) = Trim(Mid(ln, 54, 17))
                    ddr(7) = "000000"
                End If
                Conn.CloseConnection(SqlConn)
                ' Characters 129-132, 133-134 and 135-136 are reordered into a year-month-day text
                ' with midnight time. No check is made that they form a date.
                year = Mid(ln, 129, 4)
                month = Mid(ln, 133, 2)
                day = Mid(ln, 135, 2)
                ddr(8) = year & "-" & month & "-" & day & " 00:00:00"
                SqlConn = Conn.OpenConnection(StrConn)
                ' The port code is the trimmed five characters at 137-141.
                Dim checkport As Boolean = Conn.SelectData("Select * from port Where port_code = '" & SqlText(Trim(Mid(ln, 137, 5))) & "'", "port", SqlConn) > 0
                If checkport = True Then
                    ddr(9) = Trim(Mid(ln, 137, 5))
                Else
                    ' An unknown port code leaves the column blank rather than stopping the
                    ' import.
                    ddr(9) = ""
                End If
                Conn.CloseConnection(SqlConn)
                ddr(10) = uname
                ' A header row is added only after all its lookups finish, so a thrown database
                ' error leaves the row out.
                dtshippingH.Rows.Add(ddr)
            ElseIf Len(ln) = 59 Then
                ' i goes up once per 59- or 67-wide line, before any lookup, so a detail line
                ' whose insert throws has already been counted.
                i = i + 1
                'Detail
                Dim ddr As DataRow = dtshippingD.NewRow
                SqlConn = Conn.OpenConnection(StrConn)
                ' Detail lines are not pre-registered. Both branches put the same trimmed text
                ' from 1-17 into column 0, so the lookup decides only whether an insert happens.
                Dim checkship4 As Boolean = Conn.SelectData("Select * from shipagent Where tax_id = '" & SqlText(Trim(Mid(ln, 1, 17))) & "'", "shipagent", SqlConn) > 0
                If checkship4 = True Then
                    ddr(0) = Trim(Mid(ln, 1, 17))
                Else
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & SqlText(Trim(Mid(ln, 1, 17))) & "','" & SqlText(Trim(Mid(ln, 1, 17))) & "','" & SqlText(Trim(Mid(ln, 1, 17))) & "','000000')", SqlConn)
                    ddr(0) = Trim(Mid(ln, 1, 17))
                End If
                Conn.CloseConnection(SqlConn)
                ' In the 59 layout these are trimmed fields at 18-23, 24-28 and 29-34.
                ddr(1) = Trim(Mid(ln, 18, 6))
                ddr(2) = Trim(Mid(ln, 24, 5))
                ddr(3) = Trim(Mid(ln, 29, 6))
                ' The integer part (35-42) and the decimal part (43-45) are joined with a point
                ' before formatting, e.g. "00001234" and "500" give "00001234.500".
                ddr(4) = gen.FormatNumber(Trim(Mid(ln, 35, 8)) & "." & Trim(Mid(ln, 43, 3)), "1")
                ddr(5) = Trim(Mid(ln, 46, 3))
                ' Unlike column 4, this value is only the eight characters at 49-56, with no
                ' decimal part joined on.
                ddr(6) = gen.FormatNumber(Trim(Mid(ln, 49, 8)), "3")
                ' The last three fields sit at 46-48, 57-58 and 59. Column 8 is the single final
                ' character.
                ddr(7) = Trim(Mid(ln, 57, 2))
                ddr(8) = Trim(Mid(ln, 59, 1))
                dtshippingD.Rows.Add(ddr)
            ElseIf Len(ln) = 162 Then
                ' The 162 layout has no branch fields. Its first tax id is at 31-47 and its second
                ' at 48-64, which shifts every later field 12 characters left of the 176 layout.
                SqlConn = Conn.OpenConnection(StrConn)
                Dim checkship1 As Boolean = Conn.SelectData("Select * from shipagent Where tax_id = '" & SqlText(Trim(Mid(ln, 31, 17))) & "'", "ship", SqlConn) > 0
                If checkship1 = False Then
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & SqlText(Trim(Mid(ln, 31, 17))) & "','" & SqlText(Trim(Mid(ln, 31, 17))) & "','" & SqlText(Trim(Mid(ln, 31, 17))) & "','000000')", SqlConn)
                End If
                Dim checkship4 As Boolean = Conn.SelectData("Select * from shipagent Where tax_id = '" & SqlText(Trim(Mid(ln, 48, 17))) & "'", "ship", SqlConn) > 0
                If checkship4 = False Then
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & SqlText(Trim(Mid(ln, 48, 17))) & "','" & SqlText(Trim(Mid(ln, 48, 17))) & "','" & SqlText(Trim(Mid(ln, 48, 17))) & "','000000')", SqlConn)
                End If
                Conn.CloseConnection(SqlConn)
                'header 
                SetgridHeaderStyle(dghead)
                Dim ddr As DataRow = dtshippingH.NewRow
                ' Column 0 comes from 100-116, the 162-layout counterpart of 112-128.
                ddr(0) = Trim(Mid(ln, 100, 17))

                SqlConn = Conn.OpenConnection(StrConn)
                ' Here the callsign is at 65-99, and the rules are the same as in the 176 layout:
                ' a warning and a blank cell when it is unknown.
                Dim check7 As Boolean = Conn.SelectData("Select * from callsign Where callsign = '" & SqlText(Trim(Mid(ln, 65, 35))) & "'", "callsign", SqlConn) > 0
                If check7 = True Then
                    ddr(1) = Trim(Mid(ln, 65, 35))
                Else
                    MsgBox("Callsign ไม่มีอยู่ใน Master Callsign")
                    ddr(1) = ""
                End If
                Conn.CloseConnection(SqlConn)

                ' This value is not trimmed, so any padding in 14-30 stays in column 2, unlike the
                ' 176 layout.
                ddr(2) = Mid(ln, 14, 17)
                ddr(3) = ""
                SqlConn = Conn.OpenConnection(StrConn)
                Dim checkship2 As Boolean = Conn.SelectData("Select * from shipagent Where tax_id = '" & SqlText(Trim(Mid(ln, 31, 17))) & "'", "shipagent", SqlConn) > 0
                If checkship2 = True Then
                    ddr(4) = Trim(Mid(ln, 31, 17))
                Else
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & SqlText(Trim(Mid(ln, 31, 17))) & "','" & SqlText(Trim(Mid(ln, 31, 17))) & "','" & SqlText(Trim(Mid(ln, 31, 17))) & "','000000')", SqlConn)
                    ddr(4) = Trim(Mid(ln, 31, 17))
                End If
                Conn.CloseConnection(SqlConn)
                ' Both branches become 000000 in this layout whether or not the tax id was found,
                ' because the line carries no branch.
                ddr(5) = "000000"

                SqlConn = Conn.OpenConnection(StrConn)
                Dim checkship3 As Boolean = Conn.SelectData("Select * from shipagent Where tax_id = '" & SqlText(Trim(Mid(ln, 48, 17))) & "'", "shipagent", SqlConn) > 0
                If checkship3 = True Then
                    ddr(6) = Trim(Mid(ln, 48, 17))
                Else
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & SqlText(Trim(Mid(ln, 48, 17))) & "','" & SqlText(Trim(Mid(ln, 48, 17))) & "','" & SqlText(Trim(Mid(ln, 48, 17))) & "','000000')", SqlConn)
                    ddr(6) = Trim(Mid(ln, 48, 17))
                End If
                Conn.CloseConnection(SqlConn)
                ddr(7) = "000000"
                ' The date comes from 117-124 and is rebuilt into year-month-day order as in the
                ' 176 layout, e.g. YYYYMMDD gives "YYYY-MM-DD 00:00:00".
                year = Mid(ln, 117, 4)
                month = Mid(ln, 121, 2)
                day = Mid(ln, 123, 2)
                ddr(8) = year & "-" & month & "-" & day & " 00:00:00"
                SqlConn = Conn.OpenConnection(StrConn)
                ' The port is at 125-129. An unknown code blanks the cell, as in the other header
                ' layout.
                Dim checkport As Boolean = Conn.SelectData("Select * from port Where port_code = '" & SqlText(Trim(Mid(ln, 125, 5))) & "'", "port", SqlConn) > 0
                If checkport = True Then
                    ddr(9) = Trim(Mid(ln, 125, 5))
                Else
                    ddr(9) = ""
                End If
                Conn.CloseConnection(SqlConn)
                ddr(10) = uname
                dtshippingH.Rows.Add(ddr)
            ElseIf Len(ln) = 67 Then
                ' The 67 layout starts its tax id at 14 rather than 1, and it has no branch or
                ' column 7 field, so those cells are set to "".
                i = i + 1
                'Detail
                Dim ddr As DataRow = dtshippingD.NewRow
                SqlConn = Conn.OpenConnection(StrConn)
                Dim checkship4 As Boolean = Conn.SelectData("Select * from shipagent Where tax_id = '" & SqlText(Trim(Mid(ln, 14, 17))) & "'", "shipagent", SqlConn) > 0
                If checkship4 = True Then
                    ddr(0) = Trim(Mid(ln, 14, 17))
                Else
                    Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & SqlText(Trim(Mid(ln, 14, 17))) & "','" & SqlText(Trim(Mid(ln, 14, 17))) & "','" & SqlText(Trim(Mid(ln, 14, 17))) & "','000000')", SqlConn)
                    ddr(0) = Trim(Mid(ln, 14, 17))
                End If
                Conn.CloseConnection(SqlConn)
                ddr(1) = ""
                ' The fields from here on are taken without Trim, so spaces inside the fixed
                ' widths reach the cells and the number formatter.
                ddr(2) = Mid(ln, 31, 5)
                ddr(3) = Mid(ln, 36, 6)
                ' The integer part (42-49) and the decimal part (50-52) are joined untrimmed. For
                ' example, "00001234" and "500" give "00001234.500" before formatting.
                ddr(4) = gen.FormatNumber(Mid(ln, 42, 8) & "." & Mid(ln, 50, 3), "1")
                ddr(5) = Mid(ln, 53, 3)
                ddr(6) = gen.FormatNumber(Mid(ln, 56, 8), "3")
                ddr(7) = ""
                ' Position 67 is the last character of the line, the counterpart of position 59 in
                ' the shorter detail layout.
                ddr(8) = Mid(ln, 67, 1)
                dtshippingD.Rows.Add(ddr)
            Else
                ' Any other width leaves the whole import at once. Rows gathered so far are never
                ' bound, but shipagent rows inserted for earlier lines stay in the database.
                MsgBox("Import File Not Match in Layout !!!")
                emtryGrid()
                Exit Sub
            End If
        Next

        ' Grids are bound only after the whole file has been read. Editable columns are header 0,
        ' 2 and 8 and detail 4 and 6.
        dghead.DataSource = dtshippingH
        ' Columns 5 and 7 stay read-only here. For the 162 layout they always hold 000000.
        dghead.Columns(0).ReadOnly = False
        dghead.Columns(2).ReadOnly = False
        dghead.Columns(8).ReadOnly = False
        dgdetail.DataSource = dtshippingD
        dgdetail.Columns(4).ReadOnly = False
        dgdetail.Columns(6).ReadOnly = False
        ' For example, two 59-wide lines and one 67-wide line give "3 Opt Tax Id.(s)". Header
        ' lines do not count.
        lbDet.Text = i.ToString & " Opt Tax Id.(s)"
    End Sub
End Class
