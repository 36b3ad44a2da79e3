' Reads a fixed-width text file in code page 874 and loads it into two string tables for review.
' Lines starting "MAS" become header rows and lines starting "M01" become detail rows. Values are
' copied by character position, and some are looked up in the profile, callsign and shipagent
' tables through the form's shared SqlConn, ds and dt fields, which each lookup overwrites. The
' tables are then bound to dghead and dgdetail, with chosen columns left editable.
Imports System.Data.DataTable
Imports System.IO
Imports System.Data.SqlClient

Partial Public Class frmImportData
    Inherits System.Windows.Forms.Form

#Region "ImportFileEDI"
    Private Sub ImportSAOPER_edi(ByVal path As String)
        Dim ff As String = My.Computer.FileSystem.ReadAllText(path, System.Text.Encoding.GetEncoding(874))
        ' CRLF and LF become CR and the text is split on CR, so CR, CRLF and LF files all give
        ' one record per line.
        Dim str() As String = ff.Replace(vbCrLf, vbCr).Replace(vbLf, vbCr).Split(Chr(13))
        Dim dr_head As DataRow, dr_detail As DataRow, dt_head As New DataTable("HCUSREP"), dt_detail As New DataTable("DCUSREP")
        Dim callSign As String = "", bound As String = "", mawb As String = "", acType As String = "", hawb As String = "", tax As String = "", Branch As String = "", ship As String = ""
        Dim total As Integer = 0
        'Open Database
        SqlConn = Conn.OpenConnection(StrConn)
        ' Every header row takes its user id and tax number from the first row with flag '1', so
        ' at least one such profile row must exist.
        ds = Conn.SelectDataset("Select * from profile Where flag = '1'", "profile", SqlConn)
        Conn.CloseConnection(SqlConn)
        dt = ds.Tables("profile")
        Dim userImport As String = dt.Rows(0)("xml_user_id").ToString
        Dim taxId As String = dt.Rows(0)("company_tax_no").ToString

        ' Columns are untyped placeholders filled by index below (0–10 here, 0–8 for detail), so
        ' adding or reordering columns shifts every field.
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


        dt_detail.Columns.Add("col1", GetType(String))
        dt_detail.Columns.Add("col2", GetType(String))
        dt_detail.Columns.Add("col3", GetType(String))
        dt_detail.Columns.Add("col4", GetType(String))
        dt_detail.Columns.Add("col5", GetType(String))
        dt_detail.Columns.Add("col6", GetType(String))
        dt_detail.Columns.Add("col7", GetType(String))
        dt_detail.Columns.Add("col8", GetType(String))
        dt_detail.Columns.Add("col9", GetType(String))

        total = 0

        Conn.CloseConnection(SqlConn)

        ' The first three characters pick the record type, and lines with any other prefix are
        ' skipped.
        For Each s As String In str
            ' The first blank or whitespace-only line ends the loop, so no line after it is read.
            If Trim(s) <> "" Then
                Dim sub1 As String = Mid(s, 1, 3)
                If sub1 = "MAS" Then
                    dr_head = dt_head.NewRow
                    ' Mid is 1-based, so this reads characters 17–26.
                    dr_head(0) = Trim(Mid(s, 17, 10))
                    'Get callsign
                    SqlConn = Conn.OpenConnection(StrConn)
                    ' Quotes are doubled for the SQL literal. An unknown callsign only shows a
                    ' message and leaves the field empty, and the header row is still added.
                    If Conn.SelectData("Select * from callsign Where callsign = '" & Replace(Trim(Mid(s, 27, 7)), "'", "''") & "'", "callsign", SqlConn) > 0 Then
                        dr_head(1) = Trim(Mid(s, 27, 7))
                    Else
                        MsgBox("Callsign ไม่มีอยู่ใน Master Callsign")
                        dr_head(1) = ""
                    End If
                    Conn.CloseConnection(SqlConn)
                    dr_head(2) = ""
                    dr_head(3) = Mid(s, 55, 2)
                    dr_head(4) = taxId
                    dr_head(5) = ""
                    SqlConn = Conn.OpenConnection(StrConn)
                    ' The header looks up characters 4–16 untrimmed, while the message shows them
                    ' trimmed. A missing agent leaves tax id and branch empty but keeps the row.
                    ds = Conn.SelectDataset("Select * from shipagent Where shipagent_code = '" & Replace(Mid(s, 4, 13), "'", "''") & "'", "ship", SqlConn)
                    dt = ds.Tables("ship")
                    If dt.Rows.Count = 0 Then
                        MsgBox("Ship Agent Code : " & Trim(Mid(s, 4, 13)) & " Not Found In Master Shipt Agent, Please Input Data")
                        dr_head(6) = ""
                        dr_head(7) = ""
                    Else
                        dr_head(6) = dt.Rows(0)("tax_id").ToString
                        dr_head(7) = dt.Rows(0)("shipagent_branch").ToString
                    End If
                    Conn.CloseConnection(SqlConn)
                    Dim d As String
                    d = Mid(s, 47, 8)
                    ' Turns the eight characters YYYYMMDD at positions 47–54 into "YYYY-MM-DD
                    ' 00:00:00".
                    dr_head(8) = Mid(d, 1, 4) & "-" & Mid(d, 5, 2) & "-" & Mid(d, 7, 2) & " 00:00:00"
                    dr_head(9) = ""
                    dr_head(10) = userImport
                    dt_head.Rows.Add(dr_head)
                ElseIf sub1 = "M01" Then
                    ' total counts M01 lines. It serves as the record number in warnings and as
                    ' the final count.
                    total = total + 1
                    dr_detail = dt_detail.NewRow
                    SqlConn = Conn.OpenConnection(StrConn)
                    ' Here the agent code comes from characters 67–79, trimmed.
                    ds = Conn.SelectDataset("Select * from shipagent Where shipagent_code = '" & Replace(Trim(Mid(s, 67, 13)), "'", "''") & "'", "ship", SqlConn)
                    dt = ds.Tables("ship")
                    If dt.Rows.Count = 0 Then
                        MsgBox("Ship Agent Code : " & Trim(Mid(s, 67, 13)) & " Not Found In Master Shipt Agent, Please Input Data")
                        Conn.CloseConnection(SqlConn)
                        ' Leaving here skips the grid binding, so rows parsed so far are discarded
                        ' and the grids keep their previous data.
                        Exit Sub
                    End If
                    dr_detail(0) = dt.Rows(0)("tax_id").ToString
                    dr_detail(1) = dt.Rows(0)("shipagent_branch").ToString
                    Conn.CloseConnection(SqlConn)
                    dr_detail(2) = "0"
                    dr_detail(3) = "0"
                    ' Characters 39–53 are read as one number only for the length check; for
                    ' example "000000001234500" gives 1234500, length 7. Non-numeric text makes
                    ' CDbl throw.
                    Dim X As Double = CDbl(Mid(s, 39, 15))
                    If Len(X.ToString) > 11 Then
                        MsgBox("Record : " & total.ToString & " : Gross  Weigth เกิน 11 หลักรวมทศนิยม กรุณาแก้ไข")
                        ' The warning does not stop the record. Characters 39–50 and 51–53 are
                        ' joined with a point, for example "000000001234" and "500" give
                        ' "000000001234.500", before formatting.
                        dr_detail(4) = gen.FormatNumber(Trim(Mid(s, 39, 12)) & "." & Trim(Mid(s, 51, 3)), "1")
                    Else
                        dr_detail(4) = gen.FormatNumber(Trim(Mid(s, 39, 12)) & "." & Trim(Mid(s, 51, 3)), "1")
                    End If
                    dr_detail(5) = Mid(s, 54, 3)
                    dr_detail(6) = gen.FormatNumber(Mid(s, 57, 7), "3")
                    dr_detail(7) = ""
                    dr_detail(8) = ""
                    dt_detail.Rows.Add(dr_detail)
                End If
            Else
                Exit For
            End If
        Next
        ' Only header columns 0, 2, 3, 8, 9 and detail columns 4, 5 are made editable after
        ' binding.
        dghead.DataSource = dt_head
        dghead.Columns(0).ReadOnly = False
        dghead.Columns(2).ReadOnly = False
        dghead.Columns(3).ReadOnly = False
        dghead.Columns(8).ReadOnly = False
        dghead.Columns(9).ReadOnly = False
        dgdetail.DataSource = dt_detail
        dgdetail.Columns(4).ReadOnly = False
        dgdetail.Columns(5).ReadOnly = False
        lbDet.Text = total.ToString & " Opt Tax Id.(s)"

    End Sub
#End Region

End Class
