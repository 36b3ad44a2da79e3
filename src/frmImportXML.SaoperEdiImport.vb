' Reads a fixed-width EDI text file into two editable grids, with one header row for each MAS
' record and one detail row for each M01 record. The file is decoded with code page 874 and split
' into records, and each record's three-character prefix picks its branch; other prefixes are
' skipped. Fields are cut out by character position. Ship agent codes and callsigns are looked up
' in database master tables through the form's shared SqlConn, ds and dt fields, with a connection
' opened and closed around each lookup. The company profile is read first because its user id and
' tax number fill every header row.
Imports System.IO
Imports System.Text
Partial Public Class frmImportXML
    Inherits System.Windows.Forms.Form

    Private Sub ImportSAOPER_edi(ByVal path As String)

        Dim str As String = My.Computer.FileSystem.ReadAllText(path, System.Text.Encoding.GetEncoding(874)).Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)
        Dim dr As DataRow
        Dim shipagent_code, ref_imex, ref_export, agent_user_id, user_id, tax_id As String
        Dim cella As DataGridViewCell
        Dim rowa As DataGridViewRow

        Dim dt_head As DataTable
        ' CRLF and LF become CR when reading, so splitting on the carriage return alone gives
        ' one record per entry.
        Dim lines As String() = str.Split(vbCrLf)
        Dim doc_no As String
        Dim unused_text, rec_type, d As String
        shipagent_code = ""
        ref_imex = ""
        doc_no = ""
        ref_export = ""
        user_id = ""
        agent_user_id = ""
        tax_id = ""
        unused_text = ""

        SqlConn = Conn.OpenConnection(StrConn)
        Try
            ds = Conn.SelectDataset("Select * from profile Where flag = '1'", "profile", SqlConn)
            dt = ds.Tables("profile")
            ' Only the first profile row with flag '1' is used, and the read throws if there is
            ' none.
            agent_user_id = dt.Rows(0).Item("xml_user_id").ToString
            tax_id = dt.Rows(0).Item("company_tax_no").ToString
        Finally
            Conn.CloseConnection(SqlConn)
        End Try

        ' The eleven header columns are filled by index below, so their order must match the dr(0)
        ' to dr(10) assignments.
        dt_head = New DataTable("HCUSREP")
        dt_head.Columns.Add("col1", GetType(String))
        dt_head.Columns.Add("col2", GetType(String))
        dt_head.Columns.Add("col3", GetType(String))
        dt_head.Columns.Add("col4", GetType(String))
        dt_head.Columns.Add("col5", GetType(String))
        dt_head.Columns.Add("col6", GetType(String))
        dt_head.Columns.Add("col7", GetType(String))
        dt_head.Columns.Add("col8", GetType(String))
        dt_head.Columns.Add("col9", GetType(String))
        dt_head.Columns.Add("col10", GetType(String))
        dt_head.Columns.Add("col11", GetType(String))

        Dim dt_dcus As DataTable
        dt_dcus = New DataTable("DCUSREP")

        dt_dcus.Columns.Add("col1", GetType(String))
        dt_dcus.Columns.Add("col2", GetType(String))
        dt_dcus.Columns.Add("col3", GetType(String))
        dt_dcus.Columns.Add("col4", GetType(String))
        dt_dcus.Columns.Add("col5", GetType(String))
        dt_dcus.Columns.Add("col6", GetType(String))
        dt_dcus.Columns.Add("col7", GetType(String))
        dt_dcus.Columns.Add("col8", GetType(String))
        dt_dcus.Columns.Add("col9", GetType(String))

        Dim count As Integer = 0
        Conn.CloseConnection(SqlConn)

        For Each line As String In lines
            ' Reading stops at the first blank or whitespace-only record, and any records after it
            ' are ignored.
            If Trim(line) = "" Then
                Exit For
            End If
            rec_type = Mid(line, 1, 3)
            If rec_type = "MAS" Then
                dr = dt_head.NewRow

                ' MAS layout as read here: ship agent code in positions 4 to 16, document number
                ' in 17 to 26, callsign in 27 to 33, an eight-digit date in 47 to 54 and a
                ' two-character value in 55 to 56.
                dr(0) = Trim(Mid(line, 17, 10))
                SqlConn = Conn.OpenConnection(StrConn)

                ' An unknown callsign only shows a warning and leaves the cell empty for the user
                ' to fill in the grid.
                If Conn.SelectData("Select * from callsign Where callsign = '" & Trim(Mid(line, 27, 7)).Replace("'", "''") & "'", "callsign", SqlConn) > 0 Then
                    dr(1) = Trim(Mid(line, 27, 7))
                Else
                    MsgBox("Callsign ไม่มีอยู่ใน Master Callsign")
                    dr(1) = ""
                End If

                Conn.CloseConnection(SqlConn)

                dr(2) = ""
                dr(3) = Mid(line, 55, 2)
                dr(4) = tax_id
                dr(5) = ""
                SqlConn = Conn.OpenConnection(StrConn)
                ds = Conn.SelectDataset("Select * from shipagent Where shipagent_code = '" & Mid(line, 4, 13).Replace("'", "''") & "'", "ship", SqlConn)
                dt = ds.Tables("ship")
                ' A missing ship agent on a header record is not fatal: both agent columns stay
                ' empty and the import goes on.
                If dt.Rows.Count = 0 Then
                    MsgBox("Ship Agent Code : " & Trim(Mid(line, 4, 13)) & " Not Found In Master Shipt Agent, Please Input Data")
                    dr(6) = ""
                    dr(7) = ""
                Else
                    dr(6) = dt.Rows(0).Item("tax_id").ToString
                    dr(7) = dt.Rows(0).Item("shipagent_branch").ToString
                End If
                Conn.CloseConnection(SqlConn)

                d = Mid(line, 47, 8)
                ' The eight digits are regrouped as 4-2-2 with dashes and a midnight time, so
                ' ABCDEFGH becomes "ABCD-EF-GH 00:00:00".
                dr(8) = Mid(d, 1, 4) + "-" + Mid(d, 5, 2) + "-" + Mid(d, 7, 2) + " 00:00:00"
                dr(9) = ""
                dr(10) = agent_user_id

                dt_head.Rows.Add(dr)
            Else
                If rec_type = "M01" Then ' inv detail
                    count = count + 1
                    dr = dt_dcus.NewRow
                    SqlConn = Conn.OpenConnection(StrConn)
                    ' On detail records the ship agent code sits at positions 67 to 79.
                    ds = Conn.SelectDataset("Select * from shipagent Where shipagent_code = '" & Trim(Mid(line, 67, 13)).Replace("'", "''") & "'", "ship", SqlConn)
                    dt = ds.Tables("ship")
                    If dt.Rows.Count = 0 Then
                        MsgBox("Ship Agent Code : " & Trim(Mid(line, 67, 13)) & " Not Found In Master Shipt Agent, Please Input Data")
                        Conn.CloseConnection(SqlConn)
                        ' A missing agent here aborts the whole import before the grids are bound,
                        ' so rows already parsed are discarded.
                        Exit Sub
                    Else
                        dr(0) = dt.Rows(0).Item("tax_id").ToString
                        dr(1) = dt.Rows(0).Item("shipagent_branch").ToString
                    End If
                    Conn.CloseConnection(SqlConn)
                    dr(2) = "0"
                    dr(3) = "0"

                    ' Positions 39 to 53 hold the gross weight without a decimal point. The length
                    ' check only warns, and the row is still filled the same way.
                    If Len(CDbl(Mid(line, 39, 15)).ToString) > 11 Then
                        MsgBox("Record : " + count.ToString + " : Gross  Weigth เกิน 11 หลักรวมทศนิยม กรุณาแก้ไข")
                        ' The value is rebuilt as integer part plus "." plus three decimals, so
                        ' "000000012345" and "500" give "000000012345.500" before formatting.
                        dr(4) = gen.FormatNumber(Trim(Mid(line, 39, 12)) + "." + Trim(Mid(line, 51, 3)), "1")
                    Else
                        dr(4) = gen.FormatNumber(Trim(Mid(line, 39, 12)) + "." + Trim(Mid(line, 51, 3)), "1")
                    End If

                    dr(5) = Mid(line, 54, 3)

                    ' Positions 57 to 63 hold a seven-character quantity that is formatted with
                    ' option "3".
                    dr(6) = gen.FormatNumber(Mid(line, 57, 7), "3")

                    dr(7) = ""
                    dr(8) = ""
                    dt_dcus.Rows.Add(dr)
                Else
                    ' go to next record
                End If
            End If
        Next

        dghead.DataSource = dt_head
        ' Binding to the DataTable generates the grid columns by index, and only the listed
        ' columns are opened for editing.
        dghead.Columns.Item(0).ReadOnly = False
        dghead.Columns.Item(2).ReadOnly = False
        dghead.Columns.Item(3).ReadOnly = False

        dghead.Columns.Item(8).ReadOnly = False
        dghead.Columns.Item(9).ReadOnly = False

        dgdetail.DataSource = dt_dcus
        dgdetail.Columns.Item(4).ReadOnly = False
        dgdetail.Columns.Item(5).ReadOnly = False
        ' The count covers M01 detail records only.
        lbDet.Text = count.ToString + " Opt Tax Id.(s)"

    End Sub

End Class
