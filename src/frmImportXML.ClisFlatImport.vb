' Reads a fixed-width text file and sorts each line by its length into three tables: 142 for a
' header, 775 for a container detail and 274 for a seal. Each seal row is tied to the container
' line read most recently. The SQL connection in SqlConn is opened and closed around each lookup.
' Header callsigns and container agent tax IDs are checked against the database, and an unknown
' agent is inserted. If the whole file fits the layout, the three tables are bound to the grids;
' any other line length stops the import before binding.
Partial Class frmImportXML
    Inherits System.Windows.Forms.Form

#Region "import CLIS"
    Private Sub ImportCLIS(ByVal path As String)
        ' Code page 874 is Thai Windows. CRLF and LF become CR so the split on CR leaves no
        ' stray LF; one extra character would change a line's length and reject it.
        Dim sData As String = My.Computer.FileSystem.ReadAllText(path, System.Text.Encoding.GetEncoding(874)).Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)

        Dim dr As DataRow
        ' The String argument becomes a single Char, its first character CR, so this splits on CR.
        ' After the replacements above, that is the only line break left.
        Dim str() As String = sData.Split(vbCrLf)
        Dim str_container As String
        Dim str_profilename, str_profileuser, str_exportclis As String
        Dim dtHead, dtDetail As DataTable
        Dim dtDetails As DataTable
        Dim cHead As DataGridViewCell
        Dim rHead As DataGridViewRow
        Dim d_size, d_type As String
        Dim Container_Master, Container_detail As Integer


        Dim pod_code, pol_code, user_login As String
        str_profilename = ""
        str_profileuser = ""
        pod_code = ""
        pol_code = ""
        d_size = ""
        d_type = ""
        user_login = ""
        SqlConn = Conn.OpenConnection(StrConn)
        Try
            ' This takes the login from the first profile row with flag '1'. If no row matches,
            ' Rows(0) throws, and the Finally block still closes the connection.
            ds = Conn.SelectDataset("Select * from profile Where flag = '1'", "profile", SqlConn)
            dt = ds.Tables("profile")
            user_login = dt.Rows(0)("xml_user_id").ToString()
        Finally
            Conn.CloseConnection(SqlConn)
        End Try


        ' Header table with ten columns. Only the first six come from the file; col8 holds the
        ' login and the rest start empty.
        dtHead = New DataTable("HCLIS")
        dtHead.Columns.Add("col1", GetType(System.String))
        dtHead.Columns.Add("col2", GetType(System.String))
        dtHead.Columns.Add("col3", GetType(System.String))
        dtHead.Columns.Add("col4", GetType(System.String))
        dtHead.Columns.Add("col5", GetType(System.String))
        dtHead.Columns.Add("col6", GetType(System.String))
        dtHead.Columns.Add("col7", GetType(System.String))
        dtHead.Columns.Add("col8", GetType(System.String))
        dtHead.Columns.Add("col9", GetType(System.String))
        dtHead.Columns.Add("col10", GetType(System.String))

        ' Container table with 33 columns. col1 to col32 come from fixed positions in a
        ' 775-character line, and col33 holds the ship agent code found in the database.
        dtDetail = New DataTable("DCLIS")
        dtDetail.Columns.Add("col1", GetType(System.String))
        dtDetail.Columns.Add("col2", GetType(System.String))
        dtDetail.Columns.Add("col3", GetType(System.String))
        dtDetail.Columns.Add("col4", GetType(System.String))
        dtDetail.Columns.Add("col5", GetType(System.String))
        dtDetail.Columns.Add("col6", GetType(System.String))
        dtDetail.Columns.Add("col7", GetType(System.String))
        dtDetail.Columns.Add("col8", GetType(System.String))
        dtDetail.Columns.Add("col9", GetType(System.String))
        dtDetail.Columns.Add("col10", GetType(System.String))
        dtDetail.Columns.Add("col11", GetType(System.String))
        dtDetail.Columns.Add("col12", GetType(System.String))
        dtDetail.Columns.Add("col13", GetType(System.String))
        dtDetail.Columns.Add("col14", GetType(System.String))
        dtDetail.Columns.Add("col15", GetType(System.String))
        dtDetail.Columns.Add("col16", GetType(System.String))
        dtDetail.Columns.Add("col17", GetType(System.String))
        dtDetail.Columns.Add("col18", GetType(System.String))
        dtDetail.Columns.Add("col19", GetType(System.String))
        dtDetail.Columns.Add("col20", GetType(System.String))
        dtDetail.Columns.Add("col21", GetType(System.String))
        dtDetail.Columns.Add("col22", GetType(System.String))
        dtDetail.Columns.Add("col23", GetType(System.String))
        dtDetail.Columns.Add("col24", GetType(System.String))
        dtDetail.Columns.Add("col25", GetType(System.String))
        dtDetail.Columns.Add("col26", GetType(System.String))
        dtDetail.Columns.Add("col27", GetType(System.String))
        dtDetail.Columns.Add("col28", GetType(System.String))
        dtDetail.Columns.Add("col29", GetType(System.String))
        dtDetail.Columns.Add("col30", GetType(System.String))
        dtDetail.Columns.Add("col31", GetType(System.String))
        dtDetail.Columns.Add("col32", GetType(System.String))
        dtDetail.Columns.Add("col33", GetType(System.String))

        ' Seal table. col5 names the container the seal belongs to, and col6 is its 1-based
        ' position under that container.
        dtDetails = New DataTable("SCLIS")
        dtDetails.Columns.Add("col1", GetType(System.String))
        dtDetails.Columns.Add("col2", GetType(System.String))
        dtDetails.Columns.Add("col3", GetType(System.String))
        dtDetails.Columns.Add("col4", GetType(System.String))
        dtDetails.Columns.Add("col5", GetType(System.String))
        dtDetails.Columns.Add("col6", GetType(System.String))


        str_container = ""
        Container_Master = 0
        Container_detail = 0
        str_exportclis = ""
        For Each s As String In str
            ' The first blank or whitespace-only line ends the whole read, so any line after it is
            ' ignored. This includes the empty last element left by a trailing CR.
            If Trim(s) = "" Then
                Exit For
            End If

            ' Mid is 1-based, so Mid(s, 91, 17) takes characters 91 to 107.
            If Len(s) = 142 Then 'HCLIS
                dr = dtHead.NewRow
                dr(0) = Trim(Mid(s, 91, 17))

                SqlConn = Conn.OpenConnection(StrConn)
                ' Quotes are doubled before being placed in the SQL text. An unknown callsign only
                ' raises a message; the header row is still added with an empty callsign.
                If Conn.SelectData("Select * from callsign Where callsign = '" & Trim(Mid(s, 56, 35)).Replace("'", "''") & "'", "callsign", SqlConn) > 0 Then
                    dr(1) = Trim(Mid(s, 56, 35))
                Else
                    MsgBox("Callsign ไม่มีอยู่ใน Master Callsign")
                    dr(1) = ""
                End If
                Conn.CloseConnection(SqlConn)

                dr(2) = Trim(Mid(s, 14, 17))
                dr(3) = Trim(Mid(s, 31, 2))
                dr(4) = Trim(Mid(s, 33, 17))
                dr(5) = Trim(Mid(s, 50, 6))
                dr(6) = ""
                dr(7) = user_login
                dr(8) = ""
                dr(9) = ""


                dtHead.Rows.Add(dr)
            ElseIf Len(s) = 274 Then 'Stamp Seal
                ' Seals are numbered in file order under the current container. A seal line that
                ' comes before any container line gets an empty container and keeps counting from
                ' the seal lines before it.
                Container_detail = Container_detail + 1

                dr = dtDetails.NewRow
                dr(0) = Mid(s, 1, 6)
                dr(1) = Trim(Mid(s, 7, 256))
                ' Joins 8 whole-number characters and 3 decimal characters, for example "00001234"
                ' and "500" into "00001234.500", before formatting.
                dr(2) = gen.FormatNumber(Mid(s, 263, 8) & "." & Trim(Mid(s, 271, 3)), "1")
                ' Character 274 is the last one in a seal line.
                dr(3) = Trim(Mid(s, 274, 1))
                dr(4) = str_container
                dr(5) = Container_detail.ToString
                dtDetails.Rows.Add(dr)

            ElseIf Len(s) = 775 Then 'DCLIS
                Container_Master = Container_Master + 1

                dr = dtDetail.NewRow
                ' Resetting the count here makes seal numbering restart at 1 under each container
                ' line.
                Container_detail = 0
                dr(0) = Trim(Mid(s, 1, 17))
                ' Seal lines that follow use this value, so each seal line must come after its
                ' container line.
                str_container = Trim(Mid(s, 1, 17))


                ' A blank agent tax ID stays blank without a database lookup.
                If Trim(Mid(s, 18, 17)) = "" Then  '18 - 34
                    dr(1) = Trim(Mid(s, 18, 17))

                Else
                    SqlConn = Conn.OpenConnection(StrConn)
                    If Conn.SelectData("Select * from shipagent Where tax_id = '" & Trim(Mid(s, 18, 17)).Replace("'", "''") & "'", "shipagent", SqlConn) > 0 Then
                        dr(1) = Trim(Mid(s, 18, 17))
                    Else
                        If Trim(Mid(s, 18, 17)) <> "" Then
                            ' An unknown agent is added with its tax ID as both agent code and
                            ' company tax ID, and branch "000000". The lookup below then finds it.
                            Conn.Update_Insert_Delete_Data("Insert Into shipagent(shipagent_code,tax_id,company_tax_id,shipagent_branch)values('" & Trim(Mid(s, 18, 17)).Replace("'", "''") & "','" & Trim(Mid(s, 18, 17)).Replace("'", "''") & "','" & Trim(Mid(s, 18, 17)).Replace("'", "''") & "','" & "000000" & "')", SqlConn)
                        End If
                        dr(1) = Trim(Mid(s, 18, 17))
                    End If
                    Conn.CloseConnection(SqlConn)
                End If

                dr(2) = Trim(Mid(s, 35, 6))
                dr(3) = Trim(Mid(s, 41, 5))
                dr(4) = Trim(Mid(s, 46, 5))
                dr(5) = Trim(Mid(s, 51, 5))
                dr(6) = Trim(Mid(s, 56, 5))
                dr(7) = Trim(Mid(s, 61, 4))
                dr(8) = Trim(Mid(s, 65, 5))
                dr(9) = Trim(Mid(s, 70, 5))
                dr(10) = Trim(Mid(s, 75, 7))
                dr(11) = Trim(Mid(s, 82, 35))
                dr(12) = Trim(Mid(s, 117, 17))
                dr(13) = Trim(Mid(s, 134, 4))
                dr(14) = Trim(Mid(s, 138, 2))
                dr(15) = Trim(Mid(s, 140, 3))
                dr(16) = Trim(Mid(s, 143, 2))

                ' A blank column 145 defaults to "S".
                If Trim(Mid(s, 145, 1)) = "" Then
                    dr(17) = "S"
                Else
                    dr(17) = Trim(Mid(s, 145, 1))
                End If
                dr(18) = Trim(Mid(s, 146, 5))
                dr(19) = Trim(Mid(s, 151, 3))

                ' Columns 19 to 23 are three-digit amounts. A positive value sets col17 to "OH",
                ' "OL" or "OW" only while col17 is still blank, so the first positive field in
                ' order wins. For example, if col20 is "010" and col21 is "005", col17 becomes
                ' "OL" from col20. A zero value such as "000" clears the field, and a non-numeric
                ' value makes CInt throw.
                If Trim(dr(19)) <> "" Then
                    If CInt(dr(19)) > 0 Then
                        If Trim(dr(16)) = "" Then dr(16) = "OH"
                    Else
                        dr(19) = ""
                    End If
                End If
                dr(20) = Trim(Mid(s, 154, 3))
                If Trim(dr(20)) <> "" Then
                    If CInt(dr(20)) > 0 Then
                        If Trim(dr(16)) = "" Then dr(16) = "OL"
                    Else
                        dr(20) = ""
                    End If
                End If
                dr(21) = Trim(Mid(s, 157, 3))
                If Trim(dr(21)) <> "" Then
                    If CInt(dr(21)) > 0 Then
                        If Trim(dr(16)) = "" Then dr(16) = "OL"
                    Else
                        dr(21) = ""
                    End If
                End If
                dr(22) = Trim(Mid(s, 160, 3))
                If Trim(dr(22)) <> "" Then
                    If CInt(dr(22)) > 0 Then
                        If Trim(dr(16)) = "" Then dr(16) = "OW"
                    Else
                        dr(22) = ""
                    End If
                End If
                dr(23) = Trim(Mid(s, 163, 3))
                If Trim(dr(23)) <> "" Then
                    If CInt(dr(23)) > 0 Then
                        If Trim(dr(16)) = "" Then dr(16) = "OW"
                    Else
                        dr(23) = ""
                    End If
                End If
                dr(24) = Trim(Mid(s, 166, 35))
                dr(25) = Trim(Mid(s, 201, 4))
                dr(26) = Trim(Mid(s, 205, 4))
                dr(27) = Trim(Mid(s, 209, 35))
                ' Joins 10 whole-number characters and 6 decimal characters, each trimmed, with a
                ' point.
                dr(28) = gen.FormatNumber(Trim(Mid(s, 244, 10)) & "." & Trim(Mid(s, 254, 6)), "1")
                dr(29) = Trim(Mid(s, 260, 3))
                ' Characters 263 to 774; character 775 ends the line.
                dr(30) = Trim(Mid(s, 263, 512))
                dr(31) = Trim(Mid(s, 775, 1))
                SqlConn = Conn.OpenConnection(StrConn)

                ' Runs a second query on the same tax ID to fill col33 with the agent code, which
                ' may be the row just inserted above.
                ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" & Trim(Mid(s, 18, 17)).Replace("'", "''") & "'", "shipcode", SqlConn)
                dt = ds.Tables("shipcode")

                If dt.Rows.Count > 0 Then
                    dr(32) = dt.Rows(0)("shipagent_code").ToString
                Else
                    dr(32) = ""
                End If

                Conn.CloseConnection(SqlConn)


                dtDetail.Rows.Add(dr)
            Else
                ' Names the last container read, to help find the bad line. Rows already built are
                ' dropped because the tables are never bound.
                MsgBox("Import File Not Match in Layout !!!" & str_container)
                Call emtryGrid()
                Exit Sub
            End If
        Next


        dghead.DataSource = dtHead
        ' Only header columns 1, 3 and 7 are made editable in the grid.
        dghead.Columns(0).ReadOnly = False
        dghead.Columns(2).ReadOnly = False
        dghead.Columns(6).ReadOnly = False
        dgdetail.DataSource = dtDetail
        dgsdetail.DataSource = dtDetails
        ' The count includes every container line, even ones with no seal lines.
        lbDet.Text = Container_Master.ToString & " Container(s)"
    End Sub

#End Region


End Class
