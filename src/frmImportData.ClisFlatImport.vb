' Reads a fixed-width CLIS text file in the Thai code page and sorts its lines into header,
' container and item records by exact line length (142, 775 and 274 characters). It then shows
' each kind in its own grid on the import form. Each kind fills a separate in-memory DataTable.
' Item rows take the key of the most recent container line, so the order of lines in the file
' decides which container each item belongs to. While parsing, the code queries the profile,
' callsign and shipagent tables, and it inserts a shipagent row for any tax ID it does not find.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Text
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.Math
Imports System.Xml.Serialization
Imports Microsoft.Office.Interop

Partial Public Class frmImportData
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills the three grids from the file at path. It stops at the first blank line, and it leaves
    ''' through emtryGrid on the first line whose length matches no record layout.
    ''' </summary>
    Private Sub ImportCLIS(ByVal path As String)

        Dim fileText As String

        ' Windows code page 874 is Thai. CRLF and LF become CR first because Split gets vbCrLf as
        ' a single Char, so it splits on CR only. A trailing LF would add one to every line length
        ' and make every record fail the length checks.
        fileText = My.Computer.FileSystem.ReadAllText(path, System.Text.Encoding.GetEncoding(874)).Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)

        Dim drrow As DataRow
        Dim xName, xStr As String
        Dim xCell As DataGridViewCell
        Dim xRow As DataGridViewRow
        Dim dttemp, dttemp2, dttemp3 As DataTable
        Dim xCallLayout As String

        Dim re() As String
        re = fileText.Split(vbCrLf)

        Dim temp, tempbook, xxshipcode As String
        Dim counter, counter2 As Integer
        Dim xval As String
        Dim str_container, xuserid As String
        Dim foundRows() As DataRow
        Dim xfilter As String


        tempbook = ""
        temp = ""

        xxshipcode = ""
        xName = ""
        xStr = ""
        str_container = ""
        xuserid = ""

        ' Only the first profile row with flag '1' is used. Its xml_user_id goes into col8 of
        ' every header row, and an empty result makes Rows(0) throw.
        modGParam.SqlConn = Conn.OpenConnection(modGParam.StrConn)
        ds = Conn.SelectDataset("Select * from profile Where flag = '1'", "profile", modGParam.SqlConn)
        Conn.CloseConnection(modGParam.SqlConn)
        dt = ds.Tables("profile")

        xuserid = dt.Rows(0).Item("xml_user_id").ToString

        'structor datagridview
        dttemp = New DataTable("HCLIS")

        ' Header records: one row per 142-character line, with plain string columns so that the
        ' grid can edit them as text.
        dttemp.Columns.Add("col1", GetType(String))
        dttemp.Columns.Add("col2", GetType(String))
        dttemp.Columns.Add("col3", GetType(String))
        dttemp.Columns.Add("col4", GetType(String))
        dttemp.Columns.Add("col5", GetType(String))
        dttemp.Columns.Add("col6", GetType(String))
        dttemp.Columns.Add("col7", GetType(String))
        dttemp.Columns.Add("col8", GetType(String))
        dttemp.Columns.Add("col9", GetType(String))
        dttemp.Columns.Add("col10", GetType(String))


        ' Container records: one row per distinct 17-character key taken from the start of a
        ' 775-character line.
        dttemp2 = New DataTable("DCLIS")

        dttemp2.Columns.Add("col1", GetType(String))
        dttemp2.Columns.Add("col2", GetType(String))
        dttemp2.Columns.Add("col3", GetType(String))
        dttemp2.Columns.Add("col4", GetType(String))
        dttemp2.Columns.Add("col5", GetType(String))
        dttemp2.Columns.Add("col6", GetType(String))
        dttemp2.Columns.Add("col7", GetType(String))
        dttemp2.Columns.Add("col8", GetType(String))
        dttemp2.Columns.Add("col9", GetType(String))
        dttemp2.Columns.Add("col10", GetType(String))
        dttemp2.Columns.Add("col11", GetType(String))
        dttemp2.Columns.Add("col12", GetType(String))
        dttemp2.Columns.Add("col13", GetType(String))
        dttemp2.Columns.Add("col14", GetType(String))
        dttemp2.Columns.Add("col15", GetType(String))
        dttemp2.Columns.Add("col16", GetType(String))
        dttemp2.Columns.Add("col17", GetType(String))
        dttemp2.Columns.Add("col18", GetType(String))
        dttemp2.Columns.Add("col19", GetType(String))
        dttemp2.Columns.Add("col20", GetType(String))
        dttemp2.Columns.Add("col21", GetType(String))
        dttemp2.Columns.Add("col22", GetType(String))
        dttemp2.Columns.Add("col23", GetType(String))
        dttemp2.Columns.Add("col24", GetType(String))
        dttemp2.Columns.Add("col25", GetType(String))
        dttemp2.Columns.Add("col26", GetType(String))
        dttemp2.Columns.Add("col27", GetType(String))
        dttemp2.Columns.Add("col28", GetType(String))
        dttemp2.Columns.Add("col29", GetType(String))
        dttemp2.Columns.Add("col30", GetType(String))
        dttemp2.Columns.Add("col31", GetType(String))
        dttemp2.Columns.Add("col32", GetType(String))
        dttemp2.Columns.Add("col33", GetType(String))


        ' Item records: col5 holds the owning container key and col6 holds the item's position
        ' within that container.
        dttemp3 = New DataTable("SCLIS")

        dttemp3.Columns.Add("col1", GetType(String))
        dttemp3.Columns.Add("col2", GetType(String))
        dttemp3.Columns.Add("col3", GetType(String))
        dttemp3.Columns.Add("col4", GetType(String))
        dttemp3.Columns.Add("col5", GetType(String))
        dttemp3.Columns.Add("col6", GetType(String))

        ' counter counts distinct containers for the label shown at the end. counter2 numbers
        ' items and restarts at each new container.
        xCallLayout = ""
        counter = 0
        counter2 = 0
        str_container = ""

        For Each xval In re
            ' The first blank line ends parsing, so any lines after it are ignored. This also
            ' absorbs the empty element that a final CR leaves at the end of the split.
            If Trim(xval) = "" Then Exit For

            If Len(xval) = 142 Then
                drrow = dttemp.NewRow
                ' col1 comes from positions 91-107, which lie after the 35-character callsign at
                ' positions 56-90.
                drrow(0) = Trim(Mid(xval, 91, 17))

                modGParam.SqlConn = Conn.OpenConnection(modGParam.StrConn)

                ' Each header line opens its own connection for this check. An unknown callsign
                ' shows a message, but the line is still imported with col2 left blank.
                If Conn.SelectData("Select * from callsign Where callsign = '" & Trim(Mid(xval, 56, 35)).Replace("'", "''") & "'", "callsign", modGParam.SqlConn) > 0 Then
                    drrow(1) = Trim(Mid(xval, 56, 35))
                Else
                    MsgBox("Callsign ไม่มีอยู่ใน Master Callsign")
                    drrow(1) = ""
                End If

                Conn.CloseConnection(modGParam.SqlConn)

                drrow(2) = Trim(Mid(xval, 14, 17))
                drrow(3) = Trim(Mid(xval, 31, 2))
                drrow(4) = Trim(Mid(xval, 33, 17))
                drrow(5) = Trim(Mid(xval, 50, 6))
                drrow(6) = ""
                drrow(7) = xuserid
                drrow(8) = ""
                drrow(9) = ""
                dttemp.Rows.Add(drrow)

            ElseIf Len(xval) = 274 Then
                ' The counter is raised before the row is built, so the first item after a
                ' container is numbered 1.
                counter2 = counter2 + 1

                drrow = dttemp3.NewRow
                drrow(0) = Mid(xval, 1, 6)
                drrow(1) = Trim(Mid(xval, 7, 256))
                ' Positions 263-270 give the integer part and 271-273 the decimals. For example,
                ' "00001234" and "500" reach FormatNumber as "00001234.500".
                drrow(2) = gen.FormatNumber(Mid(xval, 263, 8) & "." & Trim(Mid(xval, 271, 3)), "1")
                ' Position 274 is the last character of the 274-character line.
                drrow(3) = Trim(Mid(xval, 274, 1))
                ' An item that appears before any container line gets an empty key here.
                drrow(4) = str_container
                drrow(5) = counter2.ToString
                dttemp3.Rows.Add(drrow)

            ElseIf Len(xval) = 775 Then
                ' str_container is set before the duplicate check. Items following a repeated bill
                ' therefore attach to it, and their numbering continues from the earlier items.
                str_container = Trim(Mid(xval, 1, 17))

                ' The Select filter finds a container that was already imported, so a repeated key
                ' adds no second row and does not bump counter.
                xfilter = "col1 = '" & str_container & "'"
                foundRows = dttemp2.Select(xfilter)

                If foundRows.Length = 0 Then
                    counter = counter + 1
                    drrow = dttemp2.NewRow
                    ' Restarting counter2 only for a new key is what makes item numbering start at
                    ' 1 for each distinct container.
                    counter2 = 0
                    drrow(0) = Trim(Mid(xval, 1, 17))

                    ' A blank tax ID skips the database and leaves col2 blank.
                    If Trim(Mid(xval, 18, 17)) = "" Then
                        drrow(1) = Trim(Mid(xval, 18, 17))
                    Else
                        modGParam.SqlConn = Conn.OpenConnection(modGParam.StrConn)

                        If Conn.SelectData("Select * from shipagent Where tax_id = '" & Trim(Mid(xval, 18, 17)).Replace("'", "''") & "'", "shipagent", modGParam.SqlConn) > 0 Then
                            drrow(1) = Trim(Mid(xval, 18, 17))
                        Else

                            If Trim(Mid(xval, 18, 17)) <> "" Then
                                ' The unknown tax ID is stored as shipagent_code, tax_id and
                                ' company_tax_id alike, with branch "000000". Because of this, the
                                ' lookup further down finds the tax ID itself as the code.
                                Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & Trim(Mid(xval, 18, 17)).Replace("'", "''") & "','" & Trim(Mid(xval, 18, 17)).Replace("'", "''") & "','" & Trim(Mid(xval, 18, 17)).Replace("'", "''") & "','" & "000000" & "')", modGParam.SqlConn)
                            End If

                            drrow(1) = Trim(Mid(xval, 18, 17))
                        End If

                        Conn.CloseConnection(modGParam.SqlConn)
                    End If


                    drrow(2) = Trim(Mid(xval, 35, 6))
                    drrow(3) = Trim(Mid(xval, 41, 5))
                    drrow(4) = Trim(Mid(xval, 46, 5))
                    drrow(5) = Trim(Mid(xval, 51, 5))
                    drrow(6) = Trim(Mid(xval, 56, 5))
                    drrow(7) = Trim(Mid(xval, 61, 4))
                    drrow(8) = Trim(Mid(xval, 65, 5))
                    drrow(9) = Trim(Mid(xval, 70, 5))
                    drrow(10) = Trim(Mid(xval, 75, 7))
                    drrow(11) = Trim(Mid(xval, 82, 35))
                    drrow(12) = Trim(Mid(xval, 117, 17))
                    drrow(13) = Trim(Mid(xval, 134, 4))
                    drrow(14) = Trim(Mid(xval, 138, 2))
                    drrow(15) = Trim(Mid(xval, 140, 3))
                    drrow(16) = Trim(Mid(xval, 143, 2))
                    ' A blank flag at position 145 defaults to "S".
                    If Trim(Mid(xval, 145, 1)) = "" Then
                        drrow(17) = "S"
                    Else
                        drrow(17) = Trim(Mid(xval, 145, 1))
                    End If

                    drrow(18) = Trim(Mid(xval, 146, 5))
                    drrow(19) = Trim(Mid(xval, 151, 3))

                    ' Positions 151-165 hold five 3-digit counts. A zero count is blanked. The
                    ' first positive count fills an empty col17 with OH, OL, OL, OW or OW in that
                    ' order, and later counts never overwrite it. For example, "000" at 151 and
                    ' "005" at 154 give col20 "" and col17 "OL".
                    If Trim(drrow(19)) <> "" Then
                        If CInt(drrow(19)) > 0 Then
                            If Trim(drrow(16)) = "" Then
                                drrow(16) = "OH"
                            End If
                        Else
                            drrow(19) = ""
                        End If
                    End If


                    drrow(20) = Trim(Mid(xval, 154, 3))

                    If Trim(drrow(20)) <> "" Then
                        If CInt(drrow(20)) > 0 Then
                            If Trim(drrow(16)) = "" Then
                                drrow(16) = "OL"
                            End If
                        Else
                            drrow(20) = ""
                        End If
                    End If

                    drrow(21) = Trim(Mid(xval, 157, 3))

                    If Trim(drrow(21)) <> "" Then
                        If CInt(drrow(21)) > 0 Then
                            If Trim(drrow(16)) = "" Then
                                drrow(16) = "OL"
                            End If
                        Else
                            drrow(21) = ""
                        End If
                    End If

                    drrow(22) = Trim(Mid(xval, 160, 3))

                    If Trim(drrow(22)) <> "" Then
                        If CInt(drrow(22)) > 0 Then
                            If Trim(drrow(16)) = "" Then
                                drrow(16) = "OW"
                            End If
                        Else
                            drrow(22) = ""
                        End If
                    End If

                    drrow(23) = Trim(Mid(xval, 163, 3))

                    If Trim(drrow(23)) <> "" Then
                        If CInt(drrow(23)) > 0 Then
                            If Trim(drrow(16)) = "" Then
                                drrow(16) = "OW"
                            End If
                        Else
                            drrow(23) = ""
                        End If
                    End If


                    drrow(24) = Trim(Mid(xval, 166, 35))
                    drrow(25) = Trim(Mid(xval, 201, 4))
                    drrow(26) = Trim(Mid(xval, 205, 4))
                    drrow(27) = Trim(Mid(xval, 209, 35))
                    ' Positions 244-253 are trimmed to give the integer part and 254-259 the
                    ' decimals, which are joined with a dot as for item amounts.
                    drrow(28) = gen.FormatNumber(Trim(Mid(xval, 244, 10)) & "." & Trim(Mid(xval, 254, 6)), "1")
                    drrow(29) = Trim(Mid(xval, 260, 3))
                    ' This column runs from position 263 to 774, and the single character at 775
                    ' ends the line.
                    drrow(30) = Trim(Mid(xval, 263, 512))
                    drrow(31) = Trim(Mid(xval, 775, 1))

                    modGParam.SqlConn = Conn.OpenConnection(modGParam.StrConn)

                    ' This runs after any insert above, so a tax ID that was just added still
                    ' yields a shipagent_code.
                    ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" & Trim(Mid(xval, 18, 17)).Replace("'", "''") & "'", "shipcode", modGParam.SqlConn)
                    dt = ds.Tables("shipcode")

                    If dt.Rows.Count > 0 Then
                        drrow(32) = dt.Rows(0).Item("shipagent_code").ToString
                    Else
                        drrow(32) = ""
                    End If

                    Conn.CloseConnection(modGParam.SqlConn)

                    dttemp2.Rows.Add(drrow)
                End If
            Else
                ' Any other line length aborts the whole import. The message includes the last
                ' container key seen, to help locate the bad line.
                MsgBox("Import File Not Match in Layout !!!" & str_container)
                emtryGrid()
                Exit Sub
            End If
        Next

        ' Grids are bound only after every line has parsed. An aborted import therefore never
        ' shows partial tables.
        dghead.DataSource = dttemp
        ' In the header grid, col1, col3 and col7 are made editable (indexes 0, 2 and 6).
        dghead.Columns(0).ReadOnly = False
        dghead.Columns(2).ReadOnly = False
        dghead.Columns(6).ReadOnly = False

        dgdetail.DataSource = dttemp2
        dgsdetail.DataSource = dttemp3

        ' The label counts distinct container keys, not container lines, so duplicates are not
        ' counted.
        lbDet.Text = counter.ToString & " Container(s)"

        Exit Sub

    End Sub

End Class
