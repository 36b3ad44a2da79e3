' Exports checked containers as fixed-width text lines, copies a reference number's data under a
' new reference, and unlocks the header fields for editing. The export reads the output folder
' from the Profile table and the ship agent row for the header tax id. For each checked list item
' it then reads the matching baplie_bl_edi row, validates and sizes every field, looks up the
' container operator, and appends one line to BAPLIE.txt. Any rejected field shows a message,
' deletes the partial file and ends the export. The copy handler runs three INSERT...SELECT
' statements in order on one connection, and on an exception it deletes whatever landed under the
' new reference. The handlers share the form-level SqlConn, ds, dt and sPathEDI, so each query
' replaces the previous contents of dt.
Imports System.Data.SqlClient
Imports eman.Gen.Data
Imports System.IO
Imports TarCode
Imports System.IO.Path

Partial Public Class frmCLIS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds BAPLIE.txt with one line for each checked container, or a partial file that is
    ''' deleted on the first rejected container, so the user never keeps a half export.
    ''' </summary>
    Private Sub btExpPAT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExpPAT.Click
        If lsCLIS.CheckedItems.Count <= 0 Then
            MsgBox("กรุณาเลือก Detail ในการ Export ข้อมูลด้วย")
            Exit Sub
        End If
        Dim StrON As String
        Dim sshipagentCode, callsign, voy, sAeta_date, sShed_No, sPlaceDelivery, sGwtDec, supContainer_No As String
        Dim sBl_No, sReserve, sTax_id, sType, podCode, sPortLoading, sDepartureToU, wtomsr, unitCode, sBreadth, sContType, sRemark, sdate As String
        Dim sLeft_right, sAction, DataLine, sFiller, ck_flg, g_weight, sShipagent_code As String
        Dim h_PayMode, h_MS, sProcessInd, sStatus, mtrlCode As String
        Dim d_Port, sPortToU, sPlaceReceipt As String
        Dim sOLength As String
        StrON = ""
        sshipagentCode = ""
        voy = ""
        sAeta_date = ""
        callsign = ""
        h_PayMode = ""
        h_MS = ""
        sProcessInd = ""

        ' Every Profile row with a non-empty pathEDIFile overwrites sPathEDI, so the last such row
        ' wins; if none qualifies, sPathEDI keeps whatever value it already had.
        SqlConn = Conn.OpenConnection("")
        Dim sSQL01 As String = "select * from Profile "
        ds = Conn.SelectDataset(sSQL01, "Profile", SqlConn)
        dt = ds.Tables("Profile")

        For Each dr In dt.Rows
            If dr("pathEDIFile").ToString <> "" Then
                sPathEDI = dr("pathEDIFile").ToString
            End If
        Next
        Conn.CloseConnection(SqlConn)

        ' A plain file sitting at the folder path is removed first, so the folder can be created
        ' in its place by the directory check below.
        If File.Exists(sPathEDI) Then Kill(sPathEDI)

        Try
            If System.IO.Directory.Exists(sPathEDI) = False Then
                MkDir(sPathEDI)
            End If
            ' The file name is appended with no separator, so the profile path needs a trailing
            ' separator for BAPLIE.txt to land inside the folder.
            Dim DestFile As String = sPathEDI + "BAPLIE.txt"

            ' Output from an earlier run must go, because the writer later chooses between
            ' creating and appending based only on whether the file exists.
            If File.Exists(DestFile) Then
                Kill(DestFile)
            End If

            SqlConn = Conn.OpenConnection(StrConn)
            ' Header agent lookup by the tax id in the text box; if no row matches, Rows(0) throws
            ' and the outer Catch shows the full exception before anything is written.
            ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" & Replace(Trim(txShipagentId.Text), "'", "''") & "'", "ship", SqlConn)
            dt = ds.Tables("ship")
            Conn.CloseConnection(SqlConn)

            ' Each header value is cut with Mid to its field width, then given to gen.FullSpace
            ' with that same width. These values are identical for every container line.
            sshipagentCode = gen.FullSpace(Mid(dt.Rows(0).Item("shipagent_code").ToString, 1, 13), 13)
            voy = gen.FullSpace(Mid(txVoy.Text, 1, 10), 10)
            ' InvariantCulture keeps the year and digits of yyyyMMdd independent of the machine's
            ' culture settings; the 8-character date is written twice in each line.
            sAeta_date = dtpArrival.Value.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture)
            callsign = gen.FullSpace(Mid(txCallsign.Text, 1, 7), 7)
            h_PayMode = gen.FullSpace("", 5)
            h_MS = gen.FullSpace("", 5)
            sProcessInd = gen.FullSpace(Trim(txProcessing.Text), 2)
            ' cnt is the number of checked items; it is compared with the running count i to flag
            ' the last exported container.
            Dim cnt = 0
            For z = 0 To lsCLIS.Items.Count - 1
                If lsCLIS.Items(z).Checked = True Then
                    cnt = cnt + 1
                End If
            Next
            Dim i As Integer = 0
            For z = 0 To lsCLIS.Items.Count - 1
                Dim sSQL As String = ""
                ' Every per-container value is reset here. If no baplie_bl_edi row matches, the
                ' empty checks after the row loop catch the container instead of reusing the
                ' previous container's values.
                ck_flg = "N"
                sBl_No = ""
                supContainer_No = ""
                sTax_id = ""
                sdate = ""
                podCode = ""
                sPortLoading = ""
                sDepartureToU = ""
                sPlaceDelivery = ""
                sShed_No = ""
                sPortToU = ""
                d_Port = ""
                sPlaceReceipt = ""
                Dim sStorage_Space = ""
                Dim sSecondCallsign = ""
                Dim sSecondVoyage = ""
                sType = ""
                sAction = ""
                sStatus = ""
                sContType = ""
                mtrlCode = ""
                Dim sTemperature = "'"
                Dim sOHeight = ""
                Dim pck_type = ""
                Dim imo_class = ""
                sOLength = ""
                Dim sOWidth = ""
                sBreadth = ""
                Dim shipTaxid = ""
                Dim gw_last3 = ""
                Dim fn_imo = ""
                DataLine = ""
                wtomsr = ""
                sGwtDec = ""
                unitCode = ""
                sRemark = ""
                Dim sShipagentName = ""
                sShipagent_code = ""
                sReserve = ""
                sLeft_right = ""
                If lsCLIS.Items(z).Checked = True Then
                    Try
                        ' Only the first 12 characters of the second column are used as the
                        ' container key, together with the current reference number.
                        supContainer_No = Mid(lsCLIS.Items(z).SubItems(1).Text, 1, 12)
                        SqlConn = Conn.OpenConnection("")
                        sSQL = "Select * from baplie_bl_edi where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "' and container_no = '" & Replace(supContainer_No, "'", "''") & "'"
                        ds = Conn.SelectDataset(sSQL, "SelBL", SqlConn)
                        dt = ds.Tables("SelBL")
                        Conn.CloseConnection(SqlConn)

                        ' If several rows match, each one overwrites the same variables, so the
                        ' last row's values are written and the container still yields a single
                        ' line.
                        For Each dr In dt.Rows

                            supContainer_No = gen.FullSpace(supContainer_No, 12)
                            ' A blank or literal "0" weight rejects the container, and lines
                            ' already written for earlier containers are discarded with the file.
                            If Trim(dr("gwt").ToString) = "" Or dr("gwt").ToString = "0" Then
                                MsgBox("Container No. : " & supContainer_No & " Gross Weigth ไม่บันทึกค่า กรุณาแก้ไข")
                                If File.Exists(DestFile) Then Kill(DestFile)
                                Exit Sub
                            Else
                                ' The weight is formatted to two decimals and split on the dot.
                                ' For "1500.50", arrstr is {"1500","50"} and UBound is 1. The
                                ' integer part goes to FullSpaceFront with width 12, and "50" goes
                                ' to FullZero with width 3. If there is no dot, the decimals
                                ' become "000".
                                g_weight = gen.FormatNumber(dr("gwt").ToString, "2")
                                Dim arrstr() As String = Split(g_weight, ".")
                                Dim num_len As Integer = UBound(arrstr)
                                If num_len > 0 Then
                                    wtomsr = gen.FullSpaceFront(arrstr(0), 12)
                                    sGwtDec = gen.FullZero(Mid(arrstr(1), 1, 3), 3)
                                Else
                                    wtomsr = gen.FullSpaceFront(arrstr(0), 12)
                                    sGwtDec = "000"
                                End If
                            End If

                            ' Weight unit, size-type, POL, origin, POD, operator tax id, status
                            ' and shed number are all mandatory. Each is rejected the same way:
                            ' message, file deleted, export ended.
                            If Trim(dr("wt_unit").ToString) = "" Then
                                MsgBox("Container No. : " & supContainer_No & " Weight Unit is Null กรุณาแก้ไข")
                                If File.Exists(DestFile) Then Kill(DestFile)
                                Exit Sub
                            Else
                                unitCode = gen.FullSpace((dr("wt_unit").ToString), 3)
                            End If

                            If Trim(dr("container_sizetype").ToString) = "" Then
                                MsgBox("Container No. : " & supContainer_No & " Container Size&&Type ไม่บันทึกค่า กรุณาแก้ไข")
                                If File.Exists(DestFile) Then Kill(DestFile)
                                Exit Sub
                            Else
                                sType = gen.FullSpace((dr("container_sizetype").ToString), 4)
                            End If

                            sBl_No = gen.FullSpace((dr("bl_no").ToString), 35)

                            ' Stowage position is optional here; it becomes mandatory only for
                            ' processing indicator "23", checked after the row loop.
                            sStorage_Space = gen.FullSpace(Trim(dr("stowage_position").ToString), 7)

                            If Trim(dr("pol").ToString) = "" Then
                                MsgBox("Container No. : " & supContainer_No & " POL ไม่บันทึกค่า กรุณาแก้ไข")
                                If File.Exists(DestFile) Then Kill(DestFile)
                                Exit Sub
                            Else
                                sPortLoading = gen.FullSpace((dr("pol").ToString), 5)
                            End If

                            If Trim(dr("original_pol").ToString) = "" Then
                                MsgBox("Container No. : " & supContainer_No & " Origin ไม่บันทึกค่า กรุณาแก้ไข")
                                If File.Exists(DestFile) Then Kill(DestFile)
                                Exit Sub
                            Else
                                sDepartureToU = gen.FullSpace((dr("original_pol").ToString), 5)
                            End If

                            If Trim(dr("pod").ToString) = "" Then
                                MsgBox("Container No. : " & supContainer_No & " POD ไม่บันทึกค่า กรุณาแก้ไข")
                                If File.Exists(DestFile) Then Kill(DestFile)
                                Exit Sub
                            Else
                                podCode = gen.FullSpace((dr("pod").ToString), 5)
                            End If

                            ' Transit, final port, receipt place and delivery place are optional
                            ' and pass through at width 5 even when blank.
                            sPortToU = gen.FullSpace(dr("transit_pod").ToString, 5)

                            d_Port = gen.FullSpace(dr("final_port").ToString, 5)
                            sPlaceReceipt = gen.FullSpace(dr("receipt_place").ToString, 5)

                            sPlaceDelivery = gen.FullSpace(dr("delivery_place").ToString, 5)

                            ' The operator tax id is also the key for the second shipagent lookup
                            ' below, which supplies the operator code and name.
                            If Trim(dr("container_opt_tax_id").ToString) = "" Then
                                MsgBox("Container No. : " & supContainer_No & " Container Operator ไม่บันทึกค่า กรุณาแก้ไข")
                                If File.Exists(DestFile) Then Kill(DestFile)
                                Exit Sub
                            Else
                                sTax_id = gen.FullSpace((dr("container_opt_tax_id").ToString), 13)
                            End If

                            mtrlCode = gen.FullSpace(dr("container_material").ToString, 1)

                            If Trim(dr("status").ToString) = "" Then
                                MsgBox("Container No. : " & supContainer_No & " Container Status Code ไม่บันทึกค่า กรุณาแก้ไข")
                                If File.Exists(DestFile) Then Kill(DestFile)
                                Exit Sub
                            Else
                                sStatus = gen.FullSpace(dr("status").ToString, 1)
                            End If

                            ' The temperature field is 4 characters: reefer temperature through
                            ' FullSpaceFront with width 3, followed by the 1-character msg_status.
                            sTemperature = gen.FullSpaceFront(dr("reefer_temperature").ToString, 3) + gen.FullSpace(dr("msg_status").ToString, 1)
                            fn_imo = gen.FullSpace(Mid(dr("imo_class").ToString, 1, 3), 3)
                            sOHeight = gen.FullSpace(dr("overheight").ToString, 3)
                            sOLength = gen.FullSpace(dr("overlength").ToString, 3)
                            sOWidth = gen.FullSpace(dr("overwidth_right").ToString, 3)
                            sBreadth = gen.FullSpace(dr("overwidth_left").ToString, 3)
                            sLeft_right = gen.FullSpace("", 1)
                            sSecondCallsign = gen.FullSpace(Mid(dr("second_vessel_callsign").ToString, 1, 7), 7)
                            sSecondVoyage = gen.FullSpace(Mid(dr("second_voyage_no").ToString, 1, 10), 10)

                            SqlConn = Conn.OpenConnection(StrConn)
                            ' Looks up the operator by its tax id. Trim removes the padding
                            ' FullSpace added to sTax_id. If no shipagent matches, Rows(0) throws.
                            ' The inner Catch then shows only the container number, removes the
                            ' file and stops the export.
                            ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" & Replace(Trim(sTax_id), "'", "''") & "'", "shipcnee", SqlConn)
                            dt = ds.Tables("shipcnee")
                            Conn.CloseConnection(SqlConn)

                            ' The operator's code is cut to 13 characters and the name to 50,
                            ' taken from the row found by the tax id lookup.
                            sShipagent_code = gen.FullSpace(Mid(dt.Rows(0).Item("shipagent_code").ToString, 1, 13), 13)
                            sShipagentName = gen.FullSpace(Mid(dt.Rows(0).Item("shipagent_name").ToString, 1, 50), 50)

                            sContType = gen.FullSpace(dr("container_type").ToString, 2)
                            sAction = gen.FullSpace(Mid(dr("container_action").ToString, 1, 1), 1)
                            sReserve = gen.FullSpace("", 3)
                            ' Line breaks are stripped in the order CRLF, then lone CR, then LF,
                            ' so a multi-line remark cannot split the record. Only the first 21
                            ' characters are kept.
                            sRemark = Replace(Trim(dr("freetext_remark").ToString), vbCrLf, "")
                            sRemark = Replace(sRemark, vbCr, "")
                            sRemark = Replace(sRemark, vbLf, "")
                            sRemark = gen.FullSpace(Mid(sRemark, 1, 21), 21)
                            If Trim(dr("shed_number").ToString) = "" Then
                                MsgBox("Container No. : " & supContainer_No & " Shed No. ไม่บันทึกค่า กรุณาแก้ไข")
                                If File.Exists(DestFile) Then Kill(DestFile)
                                Exit Sub
                            Else
                                sShed_No = gen.FullSpace(dr("shed_number").ToString, 4)
                            End If

                        Next
                        ' i counts the containers that reach this point; it feeds the completion
                        ' message and the comparison with cnt.
                        sFiller = gen.FullSpace("", 23)
                        i = i + 1
                        If cnt = i Then
                            ck_flg = "Y"
                        End If

                        ' These checks only see empty strings when no row matched, because matched
                        ' rows either filled the fields or already exited. sTax_id is tested
                        ' first, so a missing row is reported as a missing operator.
                        If sTax_id = "" Then
                            MsgBox("Container No : " & supContainer_No & " กรุณาใส่ค่า Container Operator ก่อน Export Data ")
                            If File.Exists(DestFile) Then Kill(DestFile)
                            Exit Sub
                        ElseIf sPortLoading = "" Then
                            MsgBox("Container No : " & supContainer_No & " กรุณาใส่ค่า POL ก่อน Export Data ")
                            If File.Exists(DestFile) Then Kill(DestFile)
                            Exit Sub
                        ElseIf sDepartureToU = "" Then
                            MsgBox("Container No : " & supContainer_No & " กรุณาใส่ค่า Place Origin ก่อน Export Data ")
                            If File.Exists(DestFile) Then Kill(DestFile)
                            Exit Sub
                        ElseIf podCode = "" Then
                            MsgBox("Container No : " & supContainer_No & " กรุณาใส่ค่า POD ก่อน Export Data ")
                            If File.Exists(DestFile) Then Kill(DestFile)
                            Exit Sub
                        ElseIf sShed_No = "" Then
                            MsgBox("Container No : " & supContainer_No & " กรุณาใส่ค่า Shed No. ก่อน Export Data ")
                            If File.Exists(DestFile) Then Kill(DestFile)
                            Exit Sub
                        ElseIf sType = "" Then
                            MsgBox("Container No : " & supContainer_No & " กรุณาใส่ค่า Container Size Type  ก่อน Export Data ")
                            If File.Exists(DestFile) Then Kill(DestFile)
                            Exit Sub
                        ElseIf sStatus = "" Then
                            MsgBox("Container No : " & supContainer_No & " กรุณาใส่ค่า Container Status Code ก่อน Export Data ")
                            If File.Exists(DestFile) Then Kill(DestFile)
                            Exit Sub
                        ElseIf wtomsr = "" Then
                            MsgBox("Container No : " & supContainer_No & " กรุณาใส่ค่า Gross Weight ก่อน Export Data ")
                            If File.Exists(DestFile) Then Kill(DestFile)
                            Exit Sub
                        ElseIf unitCode = "" Then
                            MsgBox("Container No : " & supContainer_No & " กรุณาใส่ค่า Gross Weight Unit ก่อน Export Data ")
                            If File.Exists(DestFile) Then Kill(DestFile)
                            Exit Sub
                        ElseIf txProcessing.Text = "23" Then
                            If Trim(sStorage_Space) = "" Then
                                MsgBox("Container No : " & supContainer_No & " Processing Indicator เป็น Import กรุณาใส่ค่า Stowage Position ก่อน Export Data ")
                                If File.Exists(DestFile) Then Kill(DestFile)
                                Exit Sub
                            End If
                        End If

                        ' Fields are concatenated in a fixed order. If each sizing helper returns
                        ' exactly its width argument, the line is 125 + 57 + 87 + 56 = 325
                        ' characters long.
                        StrON = sshipagentCode & voy & sAeta_date & sAeta_date & supContainer_No & wtomsr & sGwtDec & unitCode & sType & callsign & h_MS & h_PayMode & sBl_No
                        StrON = StrON & sStorage_Space & sPortLoading & sDepartureToU & podCode & sPortToU & d_Port & sPlaceReceipt & sPlaceDelivery & sShipagent_code & mtrlCode & sStatus
                        StrON = StrON & sTemperature & fn_imo & sOHeight & sOLength & sOWidth & sBreadth & sLeft_right & sSecondCallsign & sSecondVoyage & sShipagentName
                        StrON = StrON & sContType & sAction & sReserve & sRemark & sProcessInd & sShed_No & sFiller

                        ' The first container creates the file with WriteLog and later ones
                        ' append, which is why any old BAPLIE.txt was deleted before the loop.
                        If File.Exists(DestFile) Then
                            Wlog.AppendLog(DestFile, StrON)
                        Else
                            Wlog.WriteLog(DestFile, StrON)
                        End If
                    Catch ex As Exception
                        MsgBox(supContainer_No)
                        If File.Exists(DestFile) Then Kill(DestFile)
                        Exit Sub

                    End Try
                End If
            Next
            ' sXML is a form-level flag; when it is True, the export runs without the two
            ' completion messages.
            If sXML = False Then
                MsgBox("Export File Complete : " & i.ToString & "  Container(s)")
                MsgBox("Export File To : " & DestFile & " Already")
            End If
        Catch ex As Exception
            ' Failures outside the per-container Try, such as folder creation or the header agent
            ' lookup, show the full exception text and leave any existing file in place.
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Duplicates the header, container and rack rows of the reference in txRefNo under a newly
    ''' generated CLIS reference.
    ''' </summary>
    Private Sub btCopyRef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCopyRef.Click
        Dim sSQL, sSQL2, sSQL3, Trnt, strrefno As String
        Dim IsOK As Boolean
        Dim sqlst As String = ""
        Dim Trn, i As Integer
        Trnt = ""
        IsOK = False
        strrefno = ""
        Trn = 0
        ' The new header seq_no is one more than the value from gen.getSeqNo; container and rack
        ' rows keep their own seq_no values.
        i = gen.getSeqNo("baplie_edi")
        i = i + 1

        strrefno = gen.GenerateRefno("CLIS", "")

        SqlConn = Conn.OpenConnection("")
        Try
            sSQL = "Select * From baplie_edi where reference_no = '" & strrefno & "'"
            Trn = 0
            ' A non-zero row count means the generated reference is already in baplie_edi, so the
            ' copy stops before inserting anything.
            Trn = Conn.SelectData(sSQL, "chkRef", SqlConn)
            If Trn > 0 Then
                MessageBox.Show("Reference ถูกใช้งานโดย ผู้ใช้ระบบท่่านอื่นแล้ว กรุณาบันทึกใหม่", "Warning!!!")
                Conn.CloseConnection(SqlConn)
                Exit Sub
            End If

            ' The header copy keeps every column of the source row except seq_no, reference_no,
            ' last_user and last_update, which are replaced with the new sequence, the new
            ' reference, the login user and the server time.
            sqlst = "Insert INTO baplie_edi( seq_no, reference_no,received_ctrn_no, shipagent_code, voyage, arrival_date, callsign, processing_indicator,"
            sqlst = sqlst & "shipagent_tax_id, shipagent_branch,  edi_user_id,   last_user,  last_update, active_status) "
            sqlst = sqlst & "select '" & i.ToString & "','" & strrefno & "',received_ctrn_no, shipagent_code, voyage, arrival_date, callsign, processing_indicator,  "
            sqlst = sqlst & "shipagent_tax_id, shipagent_branch,  edi_user_id, '" & Replace(sLoginUser, "'", "''") & "', getdate(), active_status "
            sqlst = sqlst & " from baplie_edi Where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "'"

            ' Container and rack rows are copied only if the header insert reports success;
            ' otherwise the connection is closed and a failure message is shown.
            IsOK = Conn.Update_Insert_Delete_Data(sqlst, SqlConn)
            If IsOK = True Then
                Dim sqlrck As String = ""
                SqlConn = Conn.OpenConnection("")
                ' Container rows keep their seq_no and priority_no. last_entry, label_status and
                ' the four label_status_* columns are reset to 'N' for the new reference.
                sSQL2 = "Insert INTO baplie_bl_edi(seq_no, priority_no, reference_no, voyage, callsign, arrival_date,  bl_no, container_no, container_opt_tax_id, conrtainer_opt_branch,pol,original_pol, pod, delivery_place,"
                sSQL2 = sSQL2 & "shed_number, transit_pod, final_port, stowage_position, second_vessel_callsign, second_voyage_no, container_sizetype, container_action, status, container_type,"
                sSQL2 = sSQL2 & "container_material, reefer_temperature, msg_status, overheight, overlength_fore, overlength_after, overwidth_right, overwidth_left, seal_no, un_number, imo_class, commodity_name, "
                sSQL2 = sSQL2 & "gwt, wt_unit, freetext_remark, last_user, last_update, last_entry, label_status, active_status,container_length,container_height,container_weight,container_size, label_status_bkk, label_status_lcb, label_status_md, label_status_b2b,container_status_seq,cnee_name) "
                sSQL2 = sSQL2 & " Select seq_no, priority_no, '" & strrefno & "', voyage, callsign, arrival_date,  bl_no, container_no, container_opt_tax_id, conrtainer_opt_branch,pol,original_pol, pod, delivery_place,"
                sSQL2 = sSQL2 & "shed_number, transit_pod, final_port, stowage_position, second_vessel_callsign, second_voyage_no, container_sizetype, container_action, status, container_type,"
                sSQL2 = sSQL2 & "container_material, reefer_temperature, msg_status, overheight, overlength_fore, overlength_after, overwidth_right, overwidth_left, seal_no, un_number, imo_class, commodity_name, "
                sSQL2 = sSQL2 & "gwt, wt_unit, freetext_remark,'" & Replace(sLoginUser, "'", "''") & "',getdate(),'N','N',active_status,container_length,container_height,container_weight,container_size,'N','N','N','N',container_status_seq,cnee_name "
                sSQL2 = sSQL2 & "from baplie_bl_edi Where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "'"

                IsOK = Conn.Update_Insert_Delete_Data(sSQL2, SqlConn)
                Dim sqlbkk As String = ""
                If IsOK = True Then

                    '.................... Insert rack 
                    sSQL3 = "Insert INTO baplie_rack_det(reference_no,seq_no, bl_no, container_no, rack_no, rack_description, container_wt, last_entry) "
                    ' Rack rows are copied only when the container insert succeeded, and they are
                    ' keyed by the new reference with their original seq_no, bl_no and
                    ' container_no.
                    sSQL3 = sSQL3 & " Select '" & strrefno & "',seq_no, bl_no, container_no, rack_no, rack_description, container_wt, last_entry "
                    sSQL3 = sSQL3 & "from baplie_rack_det Where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "'"

                    IsOK = Conn.Update_Insert_Delete_Data(sSQL3, SqlConn)
                End If
                MsgBox("Copy Reference : " & txRefNo.Text & " To Reference : " & strrefno & " Completed")
                ' gen.Updaterefno("CLIS") runs only on this path, after rows already exist under
                ' strrefno.
                gen.Updaterefno("CLIS")
                ' Both loaders receive strrefno, so the form moves on to the newly created
                ' reference.
                SetDataToUI(strrefno)
                Set_DataGrid(strrefno)

                Conn.CloseConnection(SqlConn)
            Else
                Conn.CloseConnection(SqlConn)
                MsgBox("Copy Reference : " & txRefNo.Text & " Failed ")
            End If

        Catch ex As Exception
            Dim sSQL4, sSQL5, sSQL6 As String
            ' On any exception, rows under the new reference are deleted from all three tables on
            ' the same connection, so a partially copied reference does not remain.
            sSQL4 = "Delete From baplie_edi where reference_no = '" & strrefno & "' "
            Conn.Update_Insert_Delete_Data(sSQL4, SqlConn)

            sSQL5 = "Delete From baplie_bl_edi where reference_no = '" & strrefno & "' "
            Conn.Update_Insert_Delete_Data(sSQL5, SqlConn)

            sSQL6 = "Delete From baplie_rack_det where reference_no = '" & strrefno & "'"
            Conn.Update_Insert_Delete_Data(sSQL6, SqlConn)

            Conn.CloseConnection(SqlConn)
            MsgBox("Copy Reference : " & txRefNo.Text & " Failed ")
        End Try
    End Sub

    ''' <summary>
    ''' Makes the header controls editable and enables btSaveH; this handler turns nothing back off.
    ''' </summary>
    Private Sub btEditH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEditH.Click
        txRCNNo.Enabled = True
        txRCNNo.ReadOnly = False
        txCallsign.Enabled = True
        txVoy.Enabled = True
        txUserId.Enabled = True
        txShipagentId.Enabled = True
        dtpArrival.Enabled = True
        btSaveH.Enabled = True
    End Sub
End Class
