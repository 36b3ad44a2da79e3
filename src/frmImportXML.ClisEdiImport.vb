' Loads a fixed-width, Thai-encoded text file of container records into two grids for review
' before import. The first record supplies the header row (voyage reference, call sign, date and
' ship agent) and every record, the first included, adds one container row to the detail grid.
' Call sign and ship agent codes are checked against database tables, and a message box reports
' each one that is missing, but loading goes on with blank values. Each lookup opens and closes
' the shared modGParam.SqlConn on its own, and the class-level ds and dt are overwritten along the
' way.
Imports System.IO
Imports System.Xml.XPath
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop

Partial Public Class frmImportXML
    Inherits System.Windows.Forms.Form


    Private Sub ImportCLIS_edi(ByVal path As String)

        Dim blocks() As String
        Dim fullText As String
        Dim oRow As DataRow
        Dim callsign As String
        Dim Dtgh As DataGridViewCell
        Dim Dtgr As DataGridViewRow
        Dim service As String
        Dim osellCode As String
        Dim BSANNO As String

        Dim call_sign As String
        Dim ssr As String
        Dim VslCode As String
        Dim Vessel As String
        Dim CNTNO As String
        Dim continner As String
        Dim vol As String
        Dim CNTTYPE As String
        Dim Size As String
        Dim IMDG As String
        Dim UNNO As String
        Dim GWT As String
        Dim Wunit As String
        Dim PODCde As String
        Dim POLCde As String
        Dim SHPAGT As String
        Dim FE As String
        Dim ContDesc As String
        Dim cleandesc As String
        Dim SVCType As String
        Dim VslName As String
        Dim soccc As String
        Dim soccdiff As String
        Dim line As String
        Dim egat As String
        Dim seal As String
        Dim hdgate As String
        Dim approvecode As String
        Dim oh As String
        Dim ol As String
        Dim ow As String
        Dim oa As String
        Dim oheight As String
        Dim olength As String
        Dim owidth As String
        Dim WEIGHT As String
        Dim DocType As String

        Dim Way As String
        Dim GRPNO As String
        Dim TareWGT As String
        Dim loc2 As String
        Dim DDATE As String
        Dim SHIPCODE As String
        Dim temp As String
        Dim ShipAgentCode As String
        Dim FPCode As String
        Dim FPTemp As String
        Dim FPTemp2 As String
        Dim FPTemp3 As String
        Dim hazflag As String
        Dim imcode As String
        Dim Itemcnt As Integer
        Dim MSTART As Integer
        Dim dtGridviewH As DataTable
        Dim dtGridviewD As DataTable
        Dim dtGridviewS As DataTable

        Dim finalImcoLine As String
        Dim USERCode As String
        Dim RUNNO As String

        ' Code page 874 is Thai. Turning CRLF and LF into CR before splitting on CR gives one
        ' entry per record for CRLF, CR-only and LF-only line endings.
        fullText = My.Computer.FileSystem.ReadAllText(path, System.Text.Encoding.GetEncoding(874)).Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)

        blocks = fullText.Split(New Char() {CChar(vbCr)})

        callsign = ""
        VslCode = ""
        Vessel = ""
        VslName = ""
        SVCType = ""
        service = ""
        USERCode = ""

        ' The user code for column 8 of the header comes from the first profile row whose flag is
        ' '1'. If no such row exists, Rows(0) throws and the import stops before any grid is
        ' filled. The Finally block still closes the connection.
        modGParam.SqlConn = Conn.OpenConnection(modGParam.StrConn)
        Try
            ds = Conn.SelectDataset("Select * from profile Where flag = '1'", "profile", modGParam.SqlConn)
            dt = ds.Tables("profile")
            USERCode = dt.Rows(0).Item("xml_user_id").ToString
        Finally
            Conn.CloseConnection(modGParam.SqlConn)
        End Try

        ' Header columns are positional: col1 voyage reference, col2 call sign, col3 blank, col4
        ' two characters from position 297, col5 agent tax id, col6 agent branch, col7 date, col8
        ' user code, col9 blank, col10 raw agent code.
        dtGridviewH = New DataTable("HCLIS")
        dtGridviewH.Columns.Add("col1", GetType(String))
        dtGridviewH.Columns.Add("col2", GetType(String))
        dtGridviewH.Columns.Add("col3", GetType(String))
        dtGridviewH.Columns.Add("col4", GetType(String))
        dtGridviewH.Columns.Add("col5", GetType(String))
        dtGridviewH.Columns.Add("col6", GetType(String))
        dtGridviewH.Columns.Add("col7", GetType(String))
        dtGridviewH.Columns.Add("col8", GetType(String))
        dtGridviewH.Columns.Add("col9", GetType(String))
        dtGridviewH.Columns.Add("col10", GetType(String))

        ' The 33 detail columns are filled by index in the block that builds each container row,
        ' so adding or moving a column here means renumbering those assignments.
        dtGridviewD = New DataTable("DCLIS")
        dtGridviewD.Columns.Add("col1", GetType(String))
        dtGridviewD.Columns.Add("col2", GetType(String))
        dtGridviewD.Columns.Add("col3", GetType(String))
        dtGridviewD.Columns.Add("col4", GetType(String))
        dtGridviewD.Columns.Add("col5", GetType(String))
        dtGridviewD.Columns.Add("col6", GetType(String))
        dtGridviewD.Columns.Add("col7", GetType(String))
        dtGridviewD.Columns.Add("col8", GetType(String))
        dtGridviewD.Columns.Add("col9", GetType(String))
        dtGridviewD.Columns.Add("col10", GetType(String))
        dtGridviewD.Columns.Add("col11", GetType(String))
        dtGridviewD.Columns.Add("col12", GetType(String))
        dtGridviewD.Columns.Add("col13", GetType(String))
        dtGridviewD.Columns.Add("col14", GetType(String))
        dtGridviewD.Columns.Add("col15", GetType(String))
        dtGridviewD.Columns.Add("col16", GetType(String))
        dtGridviewD.Columns.Add("col17", GetType(String))
        dtGridviewD.Columns.Add("col18", GetType(String))
        dtGridviewD.Columns.Add("col19", GetType(String))
        dtGridviewD.Columns.Add("col20", GetType(String))
        dtGridviewD.Columns.Add("col21", GetType(String))
        dtGridviewD.Columns.Add("col22", GetType(String))
        dtGridviewD.Columns.Add("col23", GetType(String))
        dtGridviewD.Columns.Add("col24", GetType(String))
        dtGridviewD.Columns.Add("col25", GetType(String))
        dtGridviewD.Columns.Add("col26", GetType(String))
        dtGridviewD.Columns.Add("col27", GetType(String))
        dtGridviewD.Columns.Add("col28", GetType(String))
        dtGridviewD.Columns.Add("col29", GetType(String))
        dtGridviewD.Columns.Add("col30", GetType(String))
        dtGridviewD.Columns.Add("col31", GetType(String))
        dtGridviewD.Columns.Add("col32", GetType(String))
        dtGridviewD.Columns.Add("col33", GetType(String))

        dtGridviewS = New DataTable("SCLIS")
        dtGridviewS.Columns.Add("col1", GetType(String))
        dtGridviewS.Columns.Add("col2", GetType(String))
        dtGridviewS.Columns.Add("col3", GetType(String))
        dtGridviewS.Columns.Add("col4", GetType(String))
        dtGridviewS.Columns.Add("col5", GetType(String))
        dtGridviewS.Columns.Add("col6", GetType(String))
        RUNNO = ""
        Itemcnt = 0
        MSTART = 0
        ' Itemcnt only marks the first record for header handling, while MSTART becomes the
        ' container count shown in the label. Both rise once per record.
        For Each line In blocks
            ' Reading stops at the first empty or all-space entry, so any records after a blank
            ' line are dropped. A trailing line ending ends the loop this way too. If the first
            ' entry is blank, no header row is made and both grids stay empty.
            If Trim(line) = "" Then
                Exit For
            Else

                MSTART = MSTART + 1
                Itemcnt = Itemcnt + 1

                If Itemcnt = 1 Then

                    ' Mid is 1-based and returns a shorter or empty string when the line is too
                    ' short, so short records give blank fields rather than errors.
                    ssr = Trim(Mid(line, 14, 10))
                    call_sign = Trim(Mid(line, 74, 7))
                    temp = Mid(line, 297, 2)
                    ShipAgentCode = Mid(line, 1, 13)
                    loc2 = Mid(line, 32, 8)
                    ' Characters 32 to 39 are read as yyyyMMdd and rearranged into "yyyy-MM-dd
                    ' 00:00:00" text. They are not validated, so malformed digits pass through
                    ' unchanged.
                    DDATE = Mid(loc2, 1, 4) & "-" & Mid(loc2, 5, 2) & "-" & Mid(loc2, 7, 2) & " 00:00:00"

                    oRow = dtGridviewH.NewRow
                    oRow(0) = ssr

                    modGParam.SqlConn = Conn.OpenConnection(modGParam.StrConn)

                    ' Doubling single quotes keeps the value a single SQL string literal. A call
                    ' sign with no match is reported and left blank in the header, and reading
                    ' goes on.
                    If Conn.SelectData("Select * from callsign Where callsign = '" + Replace(call_sign, "'", "''") + "'", "callsign", modGParam.SqlConn) > 0 Then
                        oRow(1) = call_sign
                    Else

                        MsgBox("Callsign = " & call_sign & " Not Found In Master Callsign")
                        oRow(1) = ""
                    End If
                    Conn.CloseConnection(modGParam.SqlConn)

                    oRow(2) = ""
                    oRow(3) = temp
                    modGParam.SqlConn = Conn.OpenConnection(modGParam.StrConn)
                    ds = Conn.SelectDataset("Select * from shipagent Where shipagent_code = '" + Replace(ShipAgentCode, "'", "''") + "'", "ship", modGParam.SqlConn)
                    dt = ds.Tables("ship")

                    ' A ship agent row with an empty tax_id is treated the same as no row at all:
                    ' both give the message and blank columns 5 and 6.
                    If dt.Rows.Count > 0 Then
                        If dt.Rows(0).Item("tax_id").ToString = "" Then
                            MsgBox("Shipagent Code = " & ShipAgentCode & " Not Found In Master shipagent, Please Insert Data")
                            oRow(4) = ""
                            oRow(5) = ""
                        Else

                            oRow(4) = dt.Rows(0).Item("tax_id").ToString
                            oRow(5) = dt.Rows(0).Item("shipagent_branch").ToString
                        End If
                    Else
                        MsgBox("Shipagent Code = " & ShipAgentCode & " Not Found In Master shipagent, Please Insert Data")
                        oRow(4) = ""
                        oRow(5) = ""
                    End If
                    Conn.CloseConnection(modGParam.SqlConn)

                    oRow(6) = DDATE
                    oRow(7) = USERCode
                    oRow(8) = ""
                    oRow(9) = ShipAgentCode
                    dtGridviewH.Rows.Add(oRow)

                End If

                CNTNO = Trim(Mid(line, 40, 12))

                ' The volume is split into a 12-character whole part and a 3-character fraction,
                ' which are joined with a point before formatting. For example, "000000000012" and
                ' "500" become "000000000012.500" before the call.
                vol = gen.FormatNumber(Mid(line, 52, 12) & "." & Mid(line, 64, 3), "1")

                CNTTYPE = Mid(line, 67, 3)
                Size = Mid(line, 70, 4)
                POLCde = Mid(line, 81, 5)
                PODCde = Mid(line, 86, 5)
                ContDesc = Trim(Mid(line, 91, 35))
                finalImcoLine = Mid(line, 126, 7)
                Wunit = Mid(line, 133, 5)
                oheight = Mid(line, 138, 5)
                olength = Mid(line, 143, 5)
                WEIGHT = Mid(line, 148, 5)
                TareWGT = Mid(line, 153, 5)
                owidth = Mid(line, 158, 5)
                seal = Mid(line, 163, 5)
                SHPAGT = Mid(line, 168, 13)

                modGParam.SqlConn = Conn.OpenConnection(modGParam.StrConn)

                ' This lookup runs once per record, and each time it opens and closes its own
                ' connection. Unlike the header check, a code with no matching row is not
                ' reported. Only a found agent with an empty tax id gives a message. In both cases
                ' column 1 is left blank.
                ds = Conn.SelectDataset("Select * from shipagent Where shipagent_code = '" + Replace(SHPAGT, "'", "''") + "'", "opt", modGParam.SqlConn)
                dt = ds.Tables("opt")

                If dt.Rows.Count > 0 Then
                    If dt.Rows(0).Item("tax_id").ToString = "" Then
                        MsgBox("Shipagent Code = " & SHPAGT & " ไม่มี Tax Id กรุณาบันทึกใน Master shipagent")
                        SHIPCODE = ""
                    Else
                        SHIPCODE = dt.Rows(0).Item("tax_id").ToString
                    End If
                Else
                    SHIPCODE = ""
                End If

                Conn.CloseConnection(modGParam.SqlConn)

                ' The approval code is read before the over-dimension checks, so a code present in
                ' the file is kept, and the OH, OL and OW defaults below only fill a blank one.
                approvecode = Mid(line, 270, 2)

                ' A blank full/empty flag defaults to "S".
                FE = Mid(line, 181, 1)
                If Trim(FE) = "" Then
                    FE = "S"
                End If

                IMDG = Mid(line, 182, 1)
                UNNO = Mid(line, 183, 4)
                ' Apostrophes are removed from the UN number, whereas BSANNO below has them
                ' doubled, so BSANNO reaches the grid in escaped form.
                UNNO = Replace(UNNO, "'", "")
                GWT = Mid(line, 187, 3)

                ' Each over-dimension field that is not blank goes through CInt, so a non-numeric
                ' value throws and ends the load before the grids are bound. A zero value is
                ' cleared to blank. The first positive field, checked in the order oh, oa, ow, ol,
                ' sets the approval code. For example, with oh "000", oa "012" and ow "005", oh
                ' becomes blank, the code becomes "OL", and ow stays "005" without changing it.
                oh = Mid(line, 190, 3)
                If Trim(oh) <> "" Then
                    If CInt(oh) > 0 Then
                        If Trim(approvecode) = "" Then
                            approvecode = "OH"
                        End If
                    Else
                        oh = ""

                    End If
                End If
                oa = Mid(line, 193, 3)

                If Trim(oa) <> "" Then
                    If CInt(oa) > 0 Then
                        If Trim(approvecode) = "" Then
                            approvecode = "OL"
                        End If
                    Else
                        oa = ""
                    End If
                End If

                ow = Mid(line, 196, 3)

                If Trim(ow) <> "" Then
                    If CInt(ow) > 0 Then
                        If Trim(approvecode) = "" Then
                            approvecode = "OW"
                        End If
                    Else
                        ow = ""
                    End If
                End If

                ' A positive ol also defaults the approval code to "OW", but only when none of the
                ' earlier checks or the file has already set one.
                ol = Mid(line, 199, 3)

                If Trim(ol) <> "" Then
                    If CInt(ol) > 0 Then
                        If Trim(approvecode) = "" Then
                            approvecode = "OW"
                        End If
                    Else
                        ol = ""
                    End If
                End If

                FPCode = Mid(line, 202, 1)
                FPTemp = Mid(line, 203, 7)
                FPTemp2 = Mid(line, 210, 10)
                FPTemp3 = Mid(line, 220, 50)
                hazflag = Mid(line, 272, 1)
                imcode = Mid(line, 273, 3)
                BSANNO = Mid(line, 276, 21)
                BSANNO = Replace(BSANNO, "'", "''")

                ' The detail row keeps both the agent's tax id at index 1 and the raw agent code
                ' at index 32. The fixed blank entries are kept only to hold their column
                ' positions.
                oRow = dtGridviewD.NewRow
                oRow(0) = CNTNO
                oRow(1) = SHIPCODE
                oRow(2) = ""
                oRow(3) = Wunit
                oRow(4) = oheight
                oRow(5) = olength

                oRow(6) = seal
                oRow(7) = ""
                oRow(8) = WEIGHT
                oRow(9) = TareWGT
                oRow(10) = finalImcoLine
                oRow(11) = FPTemp
                oRow(12) = FPTemp2
                oRow(13) = Size
                oRow(14) = hazflag
                oRow(15) = IMDG
                oRow(16) = approvecode
                oRow(17) = FE
                oRow(18) = UNNO
                oRow(19) = oh
                oRow(20) = oa
                oRow(21) = ""
                oRow(22) = ow
                oRow(23) = ol
                oRow(24) = ""
                oRow(25) = ""
                oRow(26) = GWT
                oRow(27) = ""
                oRow(28) = vol
                oRow(29) = CNTTYPE
                oRow(30) = BSANNO
                oRow(31) = ""
                oRow(32) = SHPAGT
                dtGridviewD.Rows.Add(oRow)
            End If

        Next
        ' Binding happens once, after every record has been read. Header columns 0, 2 and 6
        ' (voyage reference, the blank third column and the date) are made editable so the user
        ' can fill or correct them. The others keep whatever the grid's own settings give.
        dghead.DataSource = dtGridviewH
        dghead.Columns(0).ReadOnly = False
        dghead.Columns(2).ReadOnly = False
        dghead.Columns(6).ReadOnly = False

        dgdetail.DataSource = dtGridviewD
        ' MSTART equals the number of detail rows, because each record read before the first blank
        ' entry adds exactly one.
        lbDet.Text = MSTART.ToString & " Container(s)"

    End Sub

End Class
