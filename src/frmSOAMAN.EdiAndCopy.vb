' Builds an MMAN text file of fixed-width records from the form's header fields and the checked
' rows of lsSAOMAN. It also copies a stored manifest reference, with its detail rows, under a
' newly generated reference, and unlocks the header fields for editing. Both export handlers read
' the export folder from the Profile table and recreate MMAN.txt from scratch. They then write one
' MAS header line followed by one M01 line per checked row. The copy handler inserts header rows
' into mman_edi before detail rows into mman_bl_edi, and deletes both under the new reference if
' anything throws. All handlers share the SqlConn, ds and dt variables, reassigning them on each
' use, and rely on txRefNo holding the saved reference.
Partial Public Class frmSOAMAN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Exports the manifest in order: profile path, folder, header line, then one detail line per
    ''' checked row. Stopping at any step leaves whatever lines were already written in MMAN.txt.
    ''' </summary>
    Private Sub btEDI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEDI.Click
        Dim ssql As String

        Dim sHead, sCarrierCode, sVoy, sCallSign, sPOD, sReserve, sReserve2, sDate, sModeAttach, sBlank As String
        Dim sReserve3 As String
        Dim sBL, sPack, sPackUnit, sGrWt, sMeas, sPlacard As String
        Dim arrMeas() As String
        Dim sMeasWhole, sMeasDec As String
        Dim i, j As Integer
        Dim ex As Exception
        Dim dtAr As Date

        '-----check Cargo Data if selected
        If lsSAOMAN.CheckedItems.Count <= 0 Then
            ' Exits before any database read or file work, so an export with nothing checked
            ' leaves an earlier MMAN.txt untouched.
            MsgBox("กรุณาเลือก Detail ในการ Export ข้อมูลด้วย")
            Exit Sub
        End If

        sHead = ""
        sCallSign = ""
        sVoy = ""
        sCarrierCode = ""
        sDate = ""
        sReserve = ""
        sReserve2 = ""
        sReserve3 = ""
        sModeAttach = ""
        sBlank = ""
        sPOD = ""
        sGrWt = ""
        sPackUnit = ""
        sPack = ""
        sPlacard = ""
        sBL = ""
        sMeasWhole = ""
        sMeasDec = ""
        '-----get file path from profile------
        SqlConn = Conn.OpenConnection("")
        ssql = "select * from Profile "
        ds = Conn.SelectDataset(ssql, "Profile", SqlConn)
        dt = ds.Tables("Profile")
        ' When several Profile rows have a non-empty pathEDIFile, the last one read wins. When
        ' none does, sPathEDI keeps whatever value it already held.
        For Each dr In dt.Rows
            If dr.Item("pathEDIFile").ToString <> "" Then
                sPathEDI = dr.Item("pathEDIFile").ToString
            End If
        Next
        Conn.CloseConnection(SqlConn)
        '-------- check file existing--------
        If System.IO.File.Exists(sPathEDI) = True Then
            ' Removes a file that occupies the folder name, so MkDir can later create a directory
            ' there. This runs even when the export then stops for an empty reference.
            Kill(sPathEDI)
        End If
        '-----------------------------------
        If txRefNo.Text = "" Then
            ' An unsaved form has no reference, so no file is produced.
            MsgBox("Plaese Save Data Before Export EDI File !!!")
        Else
            Try
                If System.IO.Directory.Exists(sPathEDI) = False Then
                    MkDir(sPathEDI)
                End If

                ' The name is appended directly to the profile value, so that value needs a
                ' trailing path separator. Without one, the output is a sibling file whose name is
                ' the folder name followed by MMAN.txt.
                Dim sfileEDI As String = sPathEDI & "MMAN.txt"
                ' Deleting first makes each export a fresh file rather than an extension of the
                ' previous run.
                If System.IO.File.Exists(sfileEDI) = True Then
                    Kill(sfileEDI)
                End If

                '------get carrier id from ShipAgent table------
                SqlConn = Conn.OpenConnection(StrConn)
                ' Single quotes in the tax id are doubled so the value stays inside the SQL string
                ' literal.
                ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" & Replace(Trim(Me.txShipId.Text), "'", "''") & "'", "ship", SqlConn)
                dt = ds.Tables("ship")
                Conn.CloseConnection(SqlConn)

                ' When no ship agent matches the tax id, Rows(0) throws. The Catch below reports
                ' it before any line is written. Mid keeps at most the first 13 characters.
                sCarrierCode = gen.FullSpace(Mid(dt.Rows(0).Item("shipagent_code").ToString, 1, 13), 13)
                sVoy = gen.FullSpace(Mid(txVoy.Text, 1, 10), 10)
                sCallSign = gen.FullSpace(Mid(txCallsign.Text, 1, 7), 7)
                ' Unlike voyage and call sign, the port code is not cut with Mid first, so its
                ' length depends only on gen.FullSpace.
                sPOD = gen.FullSpace(txPOD.Text, 5)
                sReserve = gen.FullSpace("", 2)
                sReserve2 = gen.FullSpace("", 2)
                sReserve3 = gen.FullSpace("", 4)
                dtAr = dtpArrival.Value
                ' The invariant culture uses the Gregorian calendar, so the year digits do not
                ' depend on the machine's regional settings.
                sDate = dtAr.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture)
                sModeAttach = gen.FullSpace(Trim("23"), 2) '' 23= attach edi file

                ' The widths requested after the MAS tag are 13+10+7+5+2+2+4+8+2, which makes a
                ' 56-character header when each field comes back at its requested width.
                sHead = "MAS" & sCarrierCode & sVoy & sCallSign & sPOD & sReserve & sReserve2 & sReserve3 & sDate & sModeAttach
                ' The file was deleted above, so the header normally goes through WriteLog and the
                ' detail lines through AppendLog.
                If System.IO.File.Exists(sfileEDI) = True Then
                    Wlog.AppendLog(sfileEDI, sHead)
                Else
                    Wlog.WriteLog(sfileEDI, sHead)
                End If

                ' Counts only checked rows; it is the figure reported in the completion message.
                Dim icount As Integer = 0
                For j = 0 To lsSAOMAN.Items.Count - 1
                    If lsSAOMAN.Items.Item(j).Checked = True Then
                        icount = icount + 1
                        sBlank = gen.FullSpace("", 35)
                        ' Subitem 8 holds the gross weight, formatted to two decimals before being
                        ' split into whole and fractional parts.
                        sMeas = gen.FormatNumber(lsSAOMAN.Items.Item(j).SubItems(8).Text, "2")
                        arrMeas = Split(sMeas, ".")
                        ' UBound above zero means the formatted text contained a decimal point.
                        ' Without one, the fraction falls back to "000".
                        i = UBound(arrMeas)
                        If i > 0 Then
                            sMeasWhole = gen.FullSpaceFront((arrMeas(0)), 12)
                            ' For "1234.50" the split gives "1234" and "50": the 12-wide whole
                            ' part comes from "1234" and the 3-wide fraction from "50". The
                            ' decimal point itself never reaches the file.
                            sMeasDec = gen.FullZero(Mid(arrMeas(1), 1, 3), 3)
                        Else
                            sMeasWhole = gen.FullSpaceFront((arrMeas(0)), 12)
                            sMeasDec = "000"
                        End If

                        sGrWt = sMeasWhole & sMeasDec
                        ''------------------------------
                        sPackUnit = gen.FullSpace(lsSAOMAN.Items.Item(j).SubItems(9).Text, 3) 'sPackUnit
                        ' The package count, subitem 10, is also formatted to two decimals before
                        ' gen.FullZero fits it to the 7-character quantity field.
                        sPack = gen.FullZero(gen.FormatNumber(lsSAOMAN.Items.Item(j).SubItems(10).Text, "2"), 7)
                        sPlacard = gen.FullSpace(lsSAOMAN.Items.Item(j).SubItems(11).Text, 3) 'sPlacard
                        sBL = gen.FullSpace(lsSAOMAN.Items.Item(j).SubItems(12).Text, 13) 'sBL
                        '-----> Record Type (3) + Blank (35) + Gross Weight (15) + Package Unit (3) + Package No/  Quantity (7) + Placard (3) + B/L Reference No (13)
                        '-----> หมายเหตุ : ด้านหน้าด้วย "0" และ ด้านหลังด้วย “ ”
                        sHead = "M01" & sBlank & sGrWt & sPackUnit & sPack & sPlacard & sBL
                        '------------------------------------------------
                        If System.IO.File.Exists(sfileEDI) = True Then
                            ' Each detail line is a 3-character tag followed by fields of width
                            ' 35, 15, 3, 7, 3 and 13.
                            Wlog.AppendLog(sfileEDI, sHead)
                        Else
                            Wlog.WriteLog(sfileEDI, sHead)
                        End If
                    End If

                Next
                ' Two separate message boxes follow one another: the row count first, then the
                ' output path.
                MsgBox("Export File Complete : " & icount.ToString & "  Container Operator(s)")
                MsgBox("Export File To : " & sfileEDI & " Already")

            Catch ex
                ' Shows the full exception text. Lines written before the failure remain in the
                ' file.
                MsgBox(ex.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Repeats the btEDI_Click export step for step, writing the same MAS and M01 layout to the
    ''' same MMAN.txt. A change to the record layout made in one handler needs the same change here
    ''' to keep both buttons producing identical files.
    ''' </summary>
    Private Sub btPAT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPAT.Click
        Dim ssql As String

        Dim sHead, sCarrierCode, sVoy, sCallSign, sPOD, sReserve, sReserve2, sDate, sModeAttach, sBlank As String
        Dim sReserve3 As String
        Dim sBL, sPack, sPackUnit, sGrWt, sMeas, sPlacard As String
        Dim arrMeas() As String
        Dim sMeasWhole, sMeasDec As String
        Dim i, j As Integer
        Dim ex As Exception
        Dim dtAr As Date

        '-----check Cargo Data if selected
        If lsSAOMAN.CheckedItems.Count <= 0 Then
            MsgBox("กรุณาเลือก Detail ในการ Export ข้อมูลด้วย")
            Exit Sub
        End If

        sHead = ""
        sCallSign = ""
        sVoy = ""
        sCarrierCode = ""
        sDate = ""
        sReserve = ""
        sReserve2 = ""
        sReserve3 = ""
        sModeAttach = ""
        sBlank = ""
        sPOD = ""
        sGrWt = ""
        sPackUnit = ""
        sPack = ""
        sPlacard = ""
        sBL = ""
        sMeasWhole = ""
        sMeasDec = ""
        '-----get file path from profile------
        SqlConn = Conn.OpenConnection("")
        ssql = "select * from Profile "
        ds = Conn.SelectDataset(ssql, "Profile", SqlConn)
        dt = ds.Tables("Profile")
        For Each dr In dt.Rows
            If dr.Item("pathEDIFile").ToString <> "" Then
                sPathEDI = dr.Item("pathEDIFile").ToString
            End If
        Next
        Conn.CloseConnection(SqlConn)
        '-------- check file existing--------
        If System.IO.File.Exists(sPathEDI) = True Then
            Kill(sPathEDI)
        End If
        '-----------------------------------
        If txRefNo.Text = "" Then
            MsgBox("Plaese Save Data Before Export EDI File !!!")
        Else
            Try
                If System.IO.Directory.Exists(sPathEDI) = False Then
                    MkDir(sPathEDI)
                End If

                ' Shares its file name with btEDI_Click, so whichever button ran last determines
                ' the file's contents.
                Dim sfileEDI As String = sPathEDI & "MMAN.txt"
                If System.IO.File.Exists(sfileEDI) = True Then
                    Kill(sfileEDI)
                End If

                '------get carrier id from ShipAgent table------
                SqlConn = Conn.OpenConnection(StrConn)
                ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" & Replace(Trim(Me.txShipId.Text), "'", "''") & "'", "ship", SqlConn)
                dt = ds.Tables("ship")
                Conn.CloseConnection(SqlConn)

                ' Throws into the Catch below when no ship agent row matches txShipId, as in
                ' btEDI_Click.
                sCarrierCode = gen.FullSpace(Mid(dt.Rows(0).Item("shipagent_code").ToString, 1, 13), 13)
                sVoy = gen.FullSpace(Mid(txVoy.Text, 1, 10), 10)
                sCallSign = gen.FullSpace(Mid(txCallsign.Text, 1, 7), 7)
                sPOD = gen.FullSpace(txPOD.Text, 5)
                sReserve = gen.FullSpace("", 2)
                sReserve2 = gen.FullSpace("", 2)
                sReserve3 = gen.FullSpace("", 4)
                dtAr = dtpArrival.Value
                sDate = dtAr.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture)
                sModeAttach = gen.FullSpace(Trim("23"), 2) '' 23= attach edi file

                sHead = "MAS" & sCarrierCode & sVoy & sCallSign & sPOD & sReserve & sReserve2 & sReserve3 & sDate & sModeAttach
                If System.IO.File.Exists(sfileEDI) = True Then
                    Wlog.AppendLog(sfileEDI, sHead)
                Else
                    Wlog.WriteLog(sfileEDI, sHead)
                End If

                Dim icount As Integer = 0
                For j = 0 To lsSAOMAN.Items.Count - 1
                    If lsSAOMAN.Items.Item(j).Checked = True Then
                        icount = icount + 1
                        sBlank = gen.FullSpace("", 35)
                        sMeas = gen.FormatNumber(lsSAOMAN.Items.Item(j).SubItems(8).Text, "2")
                        arrMeas = Split(sMeas, ".")
                        i = UBound(arrMeas)
                        If i > 0 Then
                            sMeasWhole = gen.FullSpaceFront((arrMeas(0)), 12)
                            sMeasDec = gen.FullZero(Mid(arrMeas(1), 1, 3), 3)
                        Else
                            sMeasWhole = gen.FullSpaceFront((arrMeas(0)), 12)
                            sMeasDec = "000"
                        End If

                        ' The gross-weight field is the 12-wide whole part followed by the 3-wide
                        ' fraction, with the decimal point dropped.
                        sGrWt = sMeasWhole & sMeasDec
                        ''------------------------------
                        sPackUnit = gen.FullSpace(lsSAOMAN.Items.Item(j).SubItems(9).Text, 3) 'sPackUnit
                        sPack = gen.FullZero(gen.FormatNumber(lsSAOMAN.Items.Item(j).SubItems(10).Text, "2"), 7)
                        sPlacard = gen.FullSpace(lsSAOMAN.Items.Item(j).SubItems(11).Text, 3) 'sPlacard
                        sBL = gen.FullSpace(lsSAOMAN.Items.Item(j).SubItems(12).Text, 13) 'sBL
                        '-----> Record Type (3) + Blank (35) + Gross Weight (15) + Package Unit (3) + Package No/  Quantity (7) + Placard (3) + B/L Reference No (13)
                        '-----> หมายเหตุ : ด้านหน้าด้วย "0" และ ด้านหลังด้วย “ ”
                        sHead = "M01" & sBlank & sGrWt & sPackUnit & sPack & sPlacard & sBL
                        '------------------------------------------------
                        If System.IO.File.Exists(sfileEDI) = True Then
                            Wlog.AppendLog(sfileEDI, sHead)
                        Else
                            Wlog.WriteLog(sfileEDI, sHead)
                        End If
                    End If

                Next
                MsgBox("Export File Complete : " & icount.ToString & "  Container Operator(s)")
                MsgBox("Export File To : " & sfileEDI & " Already")

            Catch ex
                MsgBox(ex.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Duplicates the reference shown in txRefNo under a freshly generated reference. The header
    ''' rows are copied first; detail rows follow only if that insert reports success. The form then
    ''' switches to the new reference.
    ''' </summary>
    Private Sub btCopyRef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCopyRef.Click
        Dim ssql, ssql2 As String
        Dim bFlag As Boolean
        Dim sRefNo As String
        Dim itmp, iSeqNo As Integer

        ssql = ""
        ssql2 = ""
        bFlag = False
        sRefNo = ""
        itmp = 0
        ' The header copy uses the next sequence number after the one gen.getSeqNo reports for
        ' mman_edi.
        iSeqNo = gen.getSeqNo("mman_edi")
        iSeqNo = iSeqNo + 1
        ' The reference is generated here, but gen.Updaterefno for the same key runs only after
        ' the header copy succeeds.
        sRefNo = gen.GenerateRefno("SAOPER", "")

        SqlConn = Conn.OpenConnection("")

        Try
            '--chk Refno usage in database
            Dim strSQL1 As String = "Select * From mman_edi where reference_no = '" & sRefNo & "'"
            itmp = 0
            ' A positive result means another row already holds the generated reference, so the
            ' copy is abandoned to avoid two manifests sharing it.
            itmp = Conn.SelectData(strSQL1, "chkRef", SqlConn)

            If itmp > 0 Then
                MessageBox.Show("Reference ถูกใช้งานโดย ผู้ใช้ระบบท่่านอื่นแล้ว กรุณาบันทึกใหม่", "Warning!!!")
                ' Closes the connection before leaving, since the Try block's own close calls are
                ' skipped on this path.
                Conn.CloseConnection(SqlConn)
                Exit Sub
            End If

            ' Insert-select copies every header row of the source reference. Only seq_no,
            ' reference_no, last_user and last_update are replaced; the other listed columns carry
            ' over unchanged.
            ssql = "Insert INTO mman_edi(seq_no,reference_no,voyage, callsign, arrival_date, shipagent_code, company_tax_no, shipagent_tax_id, port_of_discharge, "
            ssql = ssql & "edi_user_id, last_user, last_update, active_status,received_ctrn_no,processing_indicator,berth_no,company_branch,shipagent_branch) "
            ssql = ssql & "select '" & iSeqNo.ToString & "','" & sRefNo & "',voyage, callsign, arrival_date, shipagent_code, company_tax_no, shipagent_tax_id, port_of_discharge, "
            ' The login name has its quotes doubled before being embedded as a literal.
            ssql = ssql & "edi_user_id, '" & Replace(sLoginUser, "'", "''") & "', getdate(), active_status,received_ctrn_no,processing_indicator,berth_no,company_branch,shipagent_branch "
            ssql = ssql & " from mman_edi Where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "'"
            bFlag = Conn.Update_Insert_Delete_Data(ssql, SqlConn)

            If bFlag = True Then
                ssql2 = ""
                ' Detail rows keep their own seq_no from the source rows. They take the new
                ' reference and are reset to label statuses 'N' and active status 'Y'.
                ssql2 = "Insert INTO mman_bl_edi(seq_no,reference_no,voyage,callsign,arrival_date,priority_no,gwt,wt_unit ,total_pkg , pkg_unit, no_hbl, no_container,agent_code, container_opt_tax_id, container_opt_branch,"
                ssql2 = ssql2 & " last_user, last_update, label_status, last_entry, active_status, label_status_bkk, label_status_lcb, label_status_md, label_status_b2b) "
                ssql2 = ssql2 & " Select seq_no,'" & sRefNo & "',voyage,callsign,arrival_date,priority_no,gwt,wt_unit ,total_pkg , pkg_unit, no_hbl, no_container,agent_code, container_opt_tax_id, container_opt_branch, "
                ssql2 = ssql2 & "'" & Replace(sLoginUser, "'", "''") & "',getdate(),'N',last_entry,'Y','N','N','N','N' "
                ssql2 = ssql2 & " from mman_bl_edi Where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "'"
                bFlag = Conn.Update_Insert_Delete_Data(ssql2, SqlConn)
                MsgBox("Copy Reference : " & txRefNo.Text & " To Reference : " & sRefNo & " Completed")
                ' Runs only on the path where the header insert reported success.
                gen.Updaterefno("SAOPER")

                ' Reloads the form fields and grid from the new reference, so later saves and
                ' exports act on the copy.
                SetDataToUI(sRefNo)
                Set_DataGrid(sRefNo)

                Conn.CloseConnection(SqlConn)

                'clear record space
                DeleteSpaceRecord()

            Else
                ' A failed header insert closes the connection without any message or further
                ' inserts.
                Conn.CloseConnection(SqlConn)
            End If
        Catch ex As Exception
            ' Any exception removes every header and detail row under the new reference, so no
            ' partial copy remains before the failure is reported.
            Dim sqlDelH, sqlDelD As String
            sqlDelH = "Delete From mman_edi where reference_no = '" & sRefNo & "' "
            Conn.Update_Insert_Delete_Data(sqlDelH, SqlConn)
            sqlDelD = "Delete From mman_bl_edi where reference_no = '" & sRefNo & "' "
            Conn.Update_Insert_Delete_Data(sqlDelD, SqlConn)
            Conn.CloseConnection(SqlConn)
            MsgBox("Copy Reference : " & txRefNo.Text & " Failed ")
        End Try

    End Sub

    ''' <summary>
    ''' Re-enables the header inputs and btSEdit, and clears ReadOnly on txRCVNo. txRefNo is not
    ''' touched, so the reference itself stays fixed while the header is edited.
    ''' </summary>
    Private Sub btEditH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEditH.Click
        Me.txRCVNo.Enabled = True
        Me.txRCVNo.ReadOnly = False
        Me.txCallsign.Enabled = True
        Me.txVoy.Enabled = True
        Me.txUserId.Enabled = True
        Me.txShipId.Enabled = True
        Me.txComTaxNo.Enabled = True
        Me.txPOD.Enabled = True
        Me.dtpArrival.Enabled = True
        Me.btSEdit.Enabled = True

    End Sub
End Class
