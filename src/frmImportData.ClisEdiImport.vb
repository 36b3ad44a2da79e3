' Turns a fixed-width text file, one record per line, into in-memory tables shown in two grids.
' The first line alone fills one header row. Every line up to the first blank one is parsed for
' container details, and a detail row is added only for the first line seen with each operator
' code. Each lookup against the callsign and shipagent tables opens and closes its own connection.
' A profile row supplies the user id, and the header, details and line count end up in dghead,
' dgdetail and lbDet.
Partial Public Class frmImportData
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds new header and detail tables on each call and replaces both grid data sources, so
    ''' nothing from an earlier import is kept.
    ''' </summary>
    Private Sub ImportCLIS_edi(ByVal path As String)

        ' The file is decoded with Thai code page 874 and CRLF and LF become CR, so CR, CRLF and
        ' LF endings split cleanly on CR below. Mid offsets count decoded characters and are
        ' 1-based.
        Dim ret As String = My.Computer.FileSystem.ReadAllText(path, System.Text.Encoding.GetEncoding(874)).Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)

        Dim rowx As DataRow
        Dim str, str1 As String
        Dim row_cell As DataGridViewCell
        Dim row_sub As DataGridViewRow
        Dim dsHCLIS As DataTable
        Dim dsDCLIS As DataTable
        Dim tmpResult As String
        Dim dsSCLIS As DataTable
        Dim cont As Integer



        ' Splitting on CR turns a final line break into a trailing empty element, which the
        ' blank-line test in the loop treats as the end of the data.
        Dim lines() As String = ret.Split(vbCr)

        Dim HReview As String
        str1 = ""

        Dim code, circle, call_sign, number_id, vessel_name, vessel_type, prev_port, crs_in_date, next_port, crs_out_date As String
        Dim seal_number, goods_desc As String
        Dim unit As String
        Dim total_act_unit As String
        Dim qty_size As String
        Dim tmpCol1 As String
        Dim oCtnno, ocarrier As String
        Dim bcode As String
        Dim declaration_number, declaration_date As String
        Dim operator_code As String
        Dim bking As String
        Dim optax As String
        Dim status_code As String
        Dim row_status, row_type, row_no, row_mode As String
        Dim unstuffing_date As String
        Dim cid As String
        Dim tmpico As String
        Dim upd_iso_oh_ol, upd_iso_ol, upd_iso_oh, upd_iso_ow, upd_iso_ow2, upd_port, booking, dimension_code, upd_callsign As String
        Dim res As String
        Dim sqlst As String

        Dim mblsext As String
        Dim mtxcopr As String
        Dim mshippingagent As String

        Dim userid As String

        mblsext = ""
        mtxcopr = ""
        mshippingagent = ""
        res = ""
        sqlst = ""
        userid = ""

        ' Requires at least one profile row with flag '1', because Rows(0) is read without a
        ' check; only that first row's xml_user_id is used, and it is copied into the header row.
        SqlConn = Conn.OpenConnection(StrConn)

        ds = Conn.SelectDataset("Select * from profile Where flag = '1'", "profile", SqlConn)
        Conn.CloseConnection(SqlConn)
        dt = ds.Tables("profile")

        userid = dt.Rows(0).Item("xml_user_id").ToString


        ' Cells are filled by index below, so the column order here fixes what each colN holds;
        ' the header uses ten columns and the detail table uses thirty-three, indexes 0 to 32.
        dsHCLIS = New DataTable("HCLIS")

        dsHCLIS.Columns.Add("col1", GetType(String))
        dsHCLIS.Columns.Add("col2", GetType(String))
        dsHCLIS.Columns.Add("col3", GetType(String))
        dsHCLIS.Columns.Add("col4", GetType(String))
        dsHCLIS.Columns.Add("col5", GetType(String))
        dsHCLIS.Columns.Add("col6", GetType(String))
        dsHCLIS.Columns.Add("col7", GetType(String))
        dsHCLIS.Columns.Add("col8", GetType(String))
        dsHCLIS.Columns.Add("col9", GetType(String))
        dsHCLIS.Columns.Add("col10", GetType(String))

        dsDCLIS = New DataTable("DCLIS")

        dsDCLIS.Columns.Add("col1", GetType(String))
        dsDCLIS.Columns.Add("col2", GetType(String))
        dsDCLIS.Columns.Add("col3", GetType(String))
        dsDCLIS.Columns.Add("col4", GetType(String))
        dsDCLIS.Columns.Add("col5", GetType(String))
        dsDCLIS.Columns.Add("col6", GetType(String))
        dsDCLIS.Columns.Add("col7", GetType(String))
        dsDCLIS.Columns.Add("col8", GetType(String))
        dsDCLIS.Columns.Add("col9", GetType(String))
        dsDCLIS.Columns.Add("col10", GetType(String))
        dsDCLIS.Columns.Add("col11", GetType(String))
        dsDCLIS.Columns.Add("col12", GetType(String))
        dsDCLIS.Columns.Add("col13", GetType(String))
        dsDCLIS.Columns.Add("col14", GetType(String))
        dsDCLIS.Columns.Add("col15", GetType(String))
        dsDCLIS.Columns.Add("col16", GetType(String))
        dsDCLIS.Columns.Add("col17", GetType(String))
        dsDCLIS.Columns.Add("col18", GetType(String))
        dsDCLIS.Columns.Add("col19", GetType(String))
        dsDCLIS.Columns.Add("col20", GetType(String))
        dsDCLIS.Columns.Add("col21", GetType(String))
        dsDCLIS.Columns.Add("col22", GetType(String))
        dsDCLIS.Columns.Add("col23", GetType(String))
        dsDCLIS.Columns.Add("col24", GetType(String))
        dsDCLIS.Columns.Add("col25", GetType(String))
        dsDCLIS.Columns.Add("col26", GetType(String))
        dsDCLIS.Columns.Add("col27", GetType(String))
        dsDCLIS.Columns.Add("col28", GetType(String))
        dsDCLIS.Columns.Add("col29", GetType(String))
        dsDCLIS.Columns.Add("col30", GetType(String))
        dsDCLIS.Columns.Add("col31", GetType(String))
        dsDCLIS.Columns.Add("col32", GetType(String))
        dsDCLIS.Columns.Add("col33", GetType(String))

        ' This six-column table is built but gets no rows in this method.
        dsSCLIS = New DataTable("SCLIS")

        dsSCLIS.Columns.Add("col1", GetType(String))
        dsSCLIS.Columns.Add("col2", GetType(String))
        dsSCLIS.Columns.Add("col3", GetType(String))
        dsSCLIS.Columns.Add("col4", GetType(String))
        dsSCLIS.Columns.Add("col5", GetType(String))
        dsSCLIS.Columns.Add("col6", GetType(String))


        str = ""


        ' Both counters count non-blank lines; cont is used only to spot the first line, and icont
        ' feeds the container label.
        cont = 0
        Dim icont As Integer = 0

        ' The loop stops at the first empty or all-space line, so any lines after it are never
        ' read.
        For Each str In lines
            If Trim(str) = "" Then
                Exit For
            Else
                cont = cont + 1
                icont = icont + 1
                If cont = 1 Then

                    ' Header fields are taken from the first line only: code from characters
                    ' 14-23, call sign from 74-80, vessel type from 297-298, agent code from 1-13
                    ' and an eight-digit date from 32-39.
                    code = Trim(Mid(str, 14, 10))

                    call_sign = Trim(Mid(str, 74, 7))

                    vessel_type = Mid(str, 297, 2)
                    bking = Mid(str, 1, 13)
                    bcode = Mid(str, 32, 8)
                    ' The eight date digits are reshaped into a date-time string, e.g. "12345678"
                    ' becomes "1234-56-78 00:00:00"; this value goes into header column 6 before
                    ' the loop overwrites booking.
                    booking = Mid(bcode, 1, 4) & "-" & Mid(bcode, 5, 2) & "-" & Mid(bcode, 7, 2) &
                      " 00:00:00"

                    rowx = dsHCLIS.NewRow
                    rowx(0) = code

                    SqlConn = Conn.OpenConnection(StrConn)

                    ' The call sign is kept only when SelectData returns a positive result;
                    ' otherwise the user sees a message and the cell stays empty, but the import
                    ' goes on.
                    If Conn.SelectData("Select * from callsign Where callsign = '" & Replace(call_sign, "'", "''") & "'", "callsign", SqlConn) > 0 Then

                        rowx(1) = call_sign
                    Else
                        MsgBox("Callsign = " & call_sign & " Not Found In Master Callsign")
                        rowx(1) = ""
                    End If

                    Conn.CloseConnection(SqlConn)


                    rowx(2) = ""
                    rowx(3) = vessel_type

                    SqlConn = Conn.OpenConnection(StrConn)

                    ds = Conn.SelectDataset("Select * from shipagent Where shipagent_code = '" & Replace(bking, "'", "''") & "'", "ship", SqlConn)
                    dt = ds.Tables("ship")

                    ' Tax id and branch are copied only when the agent row exists and its tax_id
                    ' is not blank; both the missing-row case and the blank-tax case show the same
                    ' message and leave both cells empty.
                    If dt.Rows.Count > 0 Then
                        If dt.Rows(0).Item("tax_id").ToString = "" Then
                            MsgBox("Shipagent Code = " & bking & " Not Found In Master shipagent, Please Insert Data")
                            rowx(4) = ""
                            rowx(5) = ""
                        Else
                            rowx(4) = dt.Rows(0).Item("tax_id").ToString
                            rowx(5) = dt.Rows(0).Item("shipagent_branch").ToString
                        End If
                    Else
                        MsgBox("Shipagent Code = " & bking & " Not Found In Master shipagent, Please Insert Data")
                        rowx(4) = ""
                        rowx(5) = ""
                    End If

                    Conn.CloseConnection(SqlConn)

                    rowx(6) = booking
                    rowx(7) = userid
                    rowx(8) = ""
                    rowx(9) = bking

                    dsHCLIS.Rows.Add(rowx)

                End If

                ' Detail fields are read from every line at fixed 1-based offsets, including the
                ' first line, which also supplied the header.
                operator_code = Trim(Mid(str, 40, 12))
                ' Quantity is rebuilt from twelve whole-number characters and three decimal
                ' characters, e.g. "000000001234" and "500" give "000000001234.500", before
                ' gen.FormatNumber formats it with "1".
                tmpResult = gen.FormatNumber(Mid(str, 52, 12) & "." & Mid(str, 64, 3), "1")
                unit = Mid(str, 67, 3)
                qty_size = Mid(str, 70, 4)
                circle = Mid(str, 81, 5)
                dimension_code = Mid(str, 86, 5)
                goods_desc = Trim(Mid(str, 91, 35))
                seal_number = Mid(str, 126, 7)
                declaration_date = Mid(str, 133, 5)
                declaration_number = Mid(str, 138, 5)
                unstuffing_date = Mid(str, 143, 5)
                upd_port = Mid(str, 148, 5)
                next_port = Mid(str, 153, 5)
                prev_port = Mid(str, 158, 5)
                crs_out_date = Mid(str, 163, 5)
                status_code = Mid(str, 168, 13)

                'Shipagent Code
                SqlConn = Conn.OpenConnection(StrConn)

                ' The thirteen characters at 168 are looked up as a shipagent code to get the
                ' operator tax id; a message appears only when the row exists with a blank tax_id,
                ' while a missing row quietly leaves optax empty.
                ds = Conn.SelectDataset("Select * from shipagent Where shipagent_code = '" & Replace(status_code, "'", "''") & "'", "opt", SqlConn)
                dt = ds.Tables("opt")

                If dt.Rows.Count > 0 Then
                    If dt.Rows(0).Item("tax_id").ToString = "" Then
                        MsgBox("Shipagent Code = " & status_code & " ไม่มี Tax Id กรุณาบันทึกใน Master shipagent")
                        optax = ""
                    Else
                        optax = dt.Rows(0).Item("tax_id").ToString
                    End If
                Else
                    optax = ""
                End If

                Conn.CloseConnection(SqlConn)


                ' The two-character marker at 270 is kept if it is non-blank; otherwise the checks
                ' below set it from the first of the OH, OL, OW and second OW fields to hold a
                ' value above zero, in that order.
                upd_iso_oh_ol = Mid(str, 270, 2)

                row_status = Mid(str, 181, 1)
                If Trim(row_status) = "" Then
                    ' A blank status character defaults to "S".
                    row_status = "S"
                End If

                row_mode = Mid(str, 182, 1)

                cid = Mid(str, 183, 4)
                ' Quotes are stripped from this id rather than doubled.
                cid = Replace(cid, "'", "")

                crs_in_date = Mid(str, 187, 3)
                upd_iso_oh = Mid(str, 190, 3)
                ' A three-digit field that is non-blank but zero is cleared to empty, e.g. marker
                ' blank, OH "000" and OL "012" end with OH "" and marker "OL"; CInt throws if a
                ' non-blank field is not numeric.
                If Trim(upd_iso_oh) <> "" Then
                    If CInt(upd_iso_oh) > 0 Then
                        If Trim(upd_iso_oh_ol) = "" Then
                            upd_iso_oh_ol = "OH"
                        End If
                    Else
                        upd_iso_oh = ""
                    End If
                End If

                upd_iso_ol = Mid(str, 193, 3)

                If Trim(upd_iso_ol) <> "" Then
                    If CInt(upd_iso_ol) > 0 Then

                        If Trim(upd_iso_oh_ol) = "" Then
                            upd_iso_oh_ol = "OL"
                        End If
                    Else
                        upd_iso_ol = ""
                    End If
                End If

                upd_iso_ow = Mid(str, 196, 3)

                If Trim(upd_iso_ow) <> "" Then
                    If CInt(upd_iso_ow) > 0 Then

                        If Trim(upd_iso_oh_ol) = "" Then
                            upd_iso_oh_ol = "OW"
                        End If
                    Else
                        upd_iso_ow = ""
                    End If
                End If

                upd_iso_ow2 = Mid(str, 199, 3)

                If Trim(upd_iso_ow2) <> "" Then
                    If CInt(upd_iso_ow2) > 0 Then

                        If Trim(upd_iso_oh_ol) = "" Then
                            upd_iso_oh_ol = "OW"
                        End If
                    Else
                        upd_iso_ow2 = ""
                    End If
                End If


                ocarrier = Mid(str, 202, 1)

                oCtnno = Mid(str, 203, 7)

                ' This replaces the header booking date with the line's ten-character booking
                ' value, so only the detail row gets it.
                booking = Mid(str, 210, 10)

                'Cargo Description
                goods_desc = Mid(str, 220, 50)

                '1 ใหม่
                '2 ผ่าน
                row_type = Mid(str, 272, 1)
                upd_callsign = Mid(str, 273, 3)

                number_id = Mid(str, 276, 21)
                ' Quotes in number_id are doubled before it is stored in the detail row.
                number_id = Replace(number_id, "'", "''")


                ' Rows are de-duplicated on operator code, so only the first line with a given
                ' code gets a detail row and later lines with that code are dropped, even though
                ' icont still counts them.
                str1 = "col1 = '" & operator_code & "'"
                If dsDCLIS.Select(str1).Length = 0 Then
                    ' Cells 2, 7, 21, 24, 25, 27 and 31 are set to empty strings, and the rest are
                    ' filled from the current line.
                    rowx = dsDCLIS.NewRow
                    rowx(0) = operator_code
                    rowx(1) = optax
                    rowx(2) = ""
                    rowx(3) = declaration_date
                    rowx(4) = declaration_number
                    rowx(5) = unstuffing_date
                    rowx(6) = crs_out_date
                    rowx(7) = ""
                    rowx(8) = upd_port
                    rowx(9) = next_port
                    rowx(10) = seal_number
                    rowx(11) = oCtnno
                    rowx(12) = booking
                    rowx(13) = qty_size
                    rowx(14) = row_type
                    rowx(15) = row_mode
                    rowx(16) = upd_iso_oh_ol
                    rowx(17) = row_status
                    rowx(18) = cid
                    rowx(19) = upd_iso_oh
                    rowx(20) = upd_iso_ol
                    rowx(21) = ""
                    rowx(22) = upd_iso_ow
                    rowx(23) = upd_iso_ow2
                    rowx(24) = ""
                    rowx(25) = ""
                    rowx(26) = crs_in_date
                    rowx(27) = ""
                    rowx(28) = tmpResult
                    rowx(29) = unit
                    rowx(30) = number_id
                    rowx(31) = ""
                    rowx(32) = status_code
                    dsDCLIS.Rows.Add(rowx)
                End If
            End If

        Next

        ' In the header grid only code, the empty column 2 and the booking date are set editable.
        dghead.DataSource = dsHCLIS
        dghead.Columns(0).ReadOnly = False
        dghead.Columns(2).ReadOnly = False
        dghead.Columns(6).ReadOnly = False

        dgdetail.DataSource = dsDCLIS

        ' The label counts non-blank lines read, so it can be larger than the number of rows in
        ' dgdetail when operator codes repeat.
        lbDet.Text = icont.ToString + " Container(s)"


    End Sub


End Class
