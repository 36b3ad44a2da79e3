' Exports the checked rows of the lsSAOMAN list as a fixed-width EDI text file, and copies a saved
' manifest reference to a new one. btEDI_Click and btPAT_Click run the same steps. They read the
' EDI folder from the Profile table into sPathEDI and look up the ship agent code by txShipId.
' Then they write one MAS header line, followed by one M01 line per checked row, to MMAN.txt in
' that folder. btCopyRef_Click duplicates the mman_edi header rows and mman_bl_edi detail rows
' under a reference from gen.GenerateRefno, then reloads the form with it. The database handlers
' reassign the form-level SqlConn, ds and dt, and btEditH_Click unlocks the header fields for
' editing.
Imports System.IO
Partial Public Class frmSOAMAN_ex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the header line from the form fields and one detail line from each checked list item,
    ''' then writes them to MMAN.txt.
    ''' </summary>
    Private Sub btEDI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEDI.Click
        ' Nothing is exported unless at least one list row is checked.
        If (lsSAOMAN.CheckedItems.Count <= 0) Then
            MsgBox("กรุณาเลือก Detail ในการ Export ข้อมูลด้วย")
            Exit Sub
        Else
            Dim sLine, sCarrierCode, Voy, callsign, portcode As String
            Dim ArrivalDate, sReserve, sReserve2, sReserve3, sModeAttach As String
            Dim BLRef As String
            Dim sBlank, PkgAmt, sPlacard As String
            Dim sGrWt, sPackUnit As String
            Dim partPrefix, partSuffix As String
            sLine = ""
            portcode = ""
            sCarrierCode = ""
            Voy = ""
            ArrivalDate = ""
            callsign = ""
            sModeAttach = ""
            sReserve2 = ""
            sReserve = ""
            sReserve3 = ""
            sBlank = ""
            sGrWt = ""
            sPackUnit = ""
            PkgAmt = ""
            sPlacard = ""
            BLRef = ""
            partPrefix = ""
            partSuffix = ""

            SqlConn = Conn.OpenConnection("")
            Dim sSql As String = "select * from Profile "
            ds = Conn.SelectDataset(sSql, "Profile", SqlConn)
            dt = ds.Tables("Profile")
            ' The Profile table may hold several rows; the loop keeps the pathEDIFile of the last
            ' row with a non-empty value, and if none has one, sPathEDI keeps whatever it held
            ' before.
            For Each dr In dt.Rows
                If dr("pathEDIFile").ToString <> "" Then
                    sPathEDI = dr("pathEDIFile").ToString
                End If
            Next
            Conn.CloseConnection(SqlConn)
            ' If a plain file sits at the folder path it is deleted, so MkDir below can create a
            ' directory under that name.
            If (File.Exists(sPathEDI)) = True Then
                Kill(sPathEDI)
            End If

            ' This check runs after the path lookup, so any file deleted above is already gone
            ' when the handler exits here.
            If (txRefNo.Text = "") Then
                MsgBox("Plaese Save Data Before Export EDI File !!!")
                Exit Sub
            End If
            Dim sPath As String
            Dim aSplit() As String
            Dim partInt As Integer
            Dim rowAmt As Integer
            Dim sAmt As String

            Try

                If (Directory.Exists(sPathEDI)) = False Then
                    MkDir(sPathEDI)
                End If
                ' No separator is inserted between the folder and the file name, so pathEDIFile
                ' must end with a path separator for MMAN.txt to land inside the folder.
                sPath = sPathEDI & "MMAN.txt"

                ' Deleting any earlier MMAN.txt makes each export a fresh file, so the header
                ' below is always its first line and the M01 lines follow it.
                If (File.Exists(sPath)) = True Then
                    Kill(sPath)
                End If
                'วิ่ง select output จาก method หรือ ฟังก์ชั่น
                SqlConn = Conn.OpenConnection(StrConn)
                ' Single quotes in the tax id are doubled before being placed in the SQL literal;
                ' if no agent matches, dt.Rows(0) below throws and the Catch shows the exception
                ' text.
                ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" + Replace(Trim(txShipId.Text), "'", "''") + "'", "ship", SqlConn)
                dt = ds.Tables("ship")
                Conn.CloseConnection(SqlConn)
                ' Fields are cut with Mid before being padded with FullSpace, so a 15-character
                ' agent code keeps only its first 13 characters.
                sCarrierCode = (gen.FullSpace(Mid(dt.Rows(0)("shipagent_code").ToString, 1, 13), 13))
                Voy = (gen.FullSpace(Mid(txVoy.Text, 1, 10), 10))
                callsign = (gen.FullSpace(Mid(txCallsign.Text, 1, 7), 7))
                portcode = (gen.FullSpace(txPOD.Text, 5))
                ' sReserve, sReserve2 and sReserve3 have no source here and are sent as blank fields
                ' of 2, 2 and 4.
                sReserve = (gen.FullSpace("", 2))
                sReserve2 = (gen.FullSpace("", 2))
                sReserve3 = (gen.FullSpace("", 4))

                'มี Header จะทำเป็น Detail หลาย Line
                ArrivalDate = dtpArrival.Value.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture)
                ' The mode field is always the fixed value "22".
                sModeAttach = (gen.FullSpace(Trim("22"), 2))


                ' Header layout: "MAS", carrier 13, voyage 10, call sign 7, port 5, reserves
                ' 2+2+4, arrival date yyyyMMdd 8, mode 2; with each field at its set width the
                ' line is 56 characters.
                sLine = "MAS" & sCarrierCode & Voy & callsign & portcode &
                            sReserve & sReserve2 & sReserve3 & ArrivalDate & sModeAttach

                ' The File.Exists check picks AppendLog or WriteLog, so the first line written
                ' creates the file.
                If (File.Exists(sPath)) = True Then
                    Wlog.AppendLog(sPath, sLine)
                Else
                    Wlog.WriteLog(sPath, sLine)
                End If

                '============ ส่วนของ Detail จะไม่เท่ากับ 1 ถ้ามีจำนวน Container มากกว่า 1 จะ Loop  =========='''
                Dim CountRow As Integer = 0
                ' Walks every item by index rather than CheckedItems and writes only checked ones;
                ' CountRow counts them for the completion message.
                For rowAmt = 0 To ((lsSAOMAN.Items.Count) - 1)
                    If (lsSAOMAN.Items(rowAmt).Checked = True) Then
                        CountRow = CountRow + 1
                        sBlank = gen.FullSpace("", 35)
                        ' Gross weight comes from column 8, formatted by gen.FormatNumber with "2"
                        ' before being split at the dot.
                        sAmt = gen.FormatNumber(lsSAOMAN.Items(rowAmt).SubItems(8).Text, "2")

                        aSplit = Split(sAmt, ".")
                        partInt = UBound(aSplit)
                        ' With a dot, for example "1234.50", "1234" goes to FullSpaceFront with
                        ' width 12 and "50" goes to FullZero with width 3, giving a 15-character
                        ' weight field; with no dot the fraction is "000".
                        If (partInt > 0) Then
                            partPrefix = gen.FullSpaceFront(aSplit(0), 12)
                            partSuffix = gen.FullZero(Mid(aSplit(1), 1, 3), 3)
                        Else
                            partPrefix = gen.FullSpaceFront(aSplit(0), 12)
                            partSuffix = "000"
                        End If
                        sGrWt = partPrefix & partSuffix
                        sPackUnit = (gen.FullSpace(lsSAOMAN.Items(rowAmt).SubItems(9).Text, 3))
                        ' The package count from column 10 is formatted with "2", then widened
                        ' with FullZero to 7.
                        PkgAmt = (gen.FullZero(gen.FormatNumber(lsSAOMAN.Items(rowAmt).SubItems(10).Text, "2"), 7))
                        sPlacard = (gen.FullSpace(lsSAOMAN.Items(rowAmt).SubItems(11).Text, 3))
                        BLRef = (gen.FullSpace(lsSAOMAN.Items(rowAmt).SubItems(12).Text, 13))
                        ' Detail layout: "M01", 35 blanks, weight 15, pack unit 3, package count
                        ' 7, placard 3, B/L reference 13; the line is 79 characters when each
                        ' field has its set width.
                        sLine = ("M01" & sBlank & sGrWt & sPackUnit & PkgAmt & sPlacard & BLRef)
                        If (File.Exists(sPath)) = True Then
                            Wlog.AppendLog(sPath, sLine)
                        Else
                            Wlog.WriteLog(sPath, sLine)
                        End If

                    End If
                Next
                MsgBox("Export File Complete : " & CountRow.ToString & "  Container Operator(s)")
                MsgBox("Export File To : " & sPath & " Already")
            Catch ex As Exception
                ' Any failure inside the Try, such as a missing agent row or a file error, is
                ' shown as the full exception text, and lines already written stay in MMAN.txt.
                MsgBox(ex.ToString)
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Runs the same steps as btEDI_Click and writes the same MMAN.txt with the same MAS and M01
    ''' layout, so any change to the record format has to be made in both handlers.
    ''' </summary>
    Private Sub btPAT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPAT.Click
        If (lsSAOMAN.CheckedItems.Count <= 0) Then
            MsgBox("กรุณาเลือก Detail ในการ Export ข้อมูลด้วย")
            Exit Sub
        Else
            Dim sLine, sCarrierCode, Voy, callsign, portcode As String
            Dim ArrivalDate, sReserve, sReserve2, sReserve3, sModeAttach As String
            Dim BLRef As String
            Dim sBlank, PkgAmt, sPlacard As String
            Dim sGrWt, sPackUnit As String
            Dim partPrefix, partSuffix As String
            sLine = ""
            portcode = ""
            sCarrierCode = ""
            Voy = ""
            ArrivalDate = ""
            callsign = ""
            sModeAttach = ""
            sReserve2 = ""
            sReserve = ""
            sReserve3 = ""
            sBlank = ""
            sGrWt = ""
            sPackUnit = ""
            PkgAmt = ""
            sPlacard = ""
            BLRef = ""
            partPrefix = ""
            partSuffix = ""

            SqlConn = Conn.OpenConnection("")
            Dim sSql As String = "select * from Profile "
            ds = Conn.SelectDataset(sSql, "Profile", SqlConn)
            dt = ds.Tables("Profile")
            For Each dr In dt.Rows
                If dr("pathEDIFile").ToString <> "" Then
                    sPathEDI = dr("pathEDIFile").ToString
                End If
            Next
            Conn.CloseConnection(SqlConn)
            If (File.Exists(sPathEDI)) = True Then
                Kill(sPathEDI)
            End If


            If (txRefNo.Text = "") Then
                MsgBox("Plaese Save Data Before Export EDI File !!!")
                Exit Sub
            End If
            Dim sPath As String
            Dim aSplit() As String
            Dim partInt As Integer
            Dim rowAmt As Integer
            Dim sAmt As String

            Try

                If (Directory.Exists(sPathEDI)) = False Then
                    MkDir(sPathEDI)
                End If
                sPath = sPathEDI & "MMAN.txt"

                If (File.Exists(sPath)) = True Then
                    Kill(sPath)
                End If
                'วิ่ง select output จาก method หรือ ฟังก์ชั่น
                SqlConn = Conn.OpenConnection(StrConn)
                ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" + Replace(Trim(txShipId.Text), "'", "''") + "'", "ship", SqlConn)
                dt = ds.Tables("ship")
                Conn.CloseConnection(SqlConn)
                sCarrierCode = (gen.FullSpace(Mid(dt.Rows(0)("shipagent_code").ToString, 1, 13), 13))
                Voy = (gen.FullSpace(Mid(txVoy.Text, 1, 10), 10))
                callsign = (gen.FullSpace(Mid(txCallsign.Text, 1, 7), 7))
                portcode = (gen.FullSpace(txPOD.Text, 5))
                sReserve = (gen.FullSpace("", 2))
                sReserve2 = (gen.FullSpace("", 2))
                sReserve3 = (gen.FullSpace("", 4))

                'มี Header จะทำเป็น Detail หลาย Line
                ArrivalDate = dtpArrival.Value.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture)

                sModeAttach = (gen.FullSpace(Trim("22"), 2))


                sLine = "MAS" & sCarrierCode & Voy & callsign & portcode &
                            sReserve & sReserve2 & sReserve3 & ArrivalDate & sModeAttach

                If (File.Exists(sPath)) = True Then
                    Wlog.AppendLog(sPath, sLine)
                Else
                    Wlog.WriteLog(sPath, sLine)
                End If

                '============ ส่วนของ Detail จะไม่เท่ากับ 1 ถ้ามีจำนวน Container มากกว่า 1 จะ Loop  =========='''
                Dim CountRow As Integer = 0
                For rowAmt = 0 To ((lsSAOMAN.Items.Count) - 1)
                    If (lsSAOMAN.Items(rowAmt).Checked = True) Then
                        CountRow = CountRow + 1
                        sBlank = gen.FullSpace("", 35)
                        sAmt = gen.FormatNumber(lsSAOMAN.Items(rowAmt).SubItems(8).Text, "2")

                        aSplit = Split(sAmt, ".")
                        partInt = UBound(aSplit)
                        If (partInt > 0) Then
                            partPrefix = gen.FullSpaceFront(aSplit(0), 12)
                            partSuffix = gen.FullZero(Mid(aSplit(1), 1, 3), 3)
                        Else
                            partPrefix = gen.FullSpaceFront(aSplit(0), 12)
                            partSuffix = "000"
                        End If
                        sGrWt = partPrefix & partSuffix
                        sPackUnit = (gen.FullSpace(lsSAOMAN.Items(rowAmt).SubItems(9).Text, 3))
                        PkgAmt = (gen.FullZero(gen.FormatNumber(lsSAOMAN.Items(rowAmt).SubItems(10).Text, "2"), 7))
                        sPlacard = (gen.FullSpace(lsSAOMAN.Items(rowAmt).SubItems(11).Text, 3))
                        BLRef = (gen.FullSpace(lsSAOMAN.Items(rowAmt).SubItems(12).Text, 13))
                        sLine = ("M01" & sBlank & sGrWt & sPackUnit & PkgAmt & sPlacard & BLRef)
                        If (File.Exists(sPath)) = True Then
                            Wlog.AppendLog(sPath, sLine)
                        Else
                            Wlog.WriteLog(sPath, sLine)
                        End If

                    End If
                Next
                MsgBox("Export File Complete : " & CountRow.ToString & "  Container Operator(s)")
                MsgBox("Export File To : " & sPath & " Already")
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Copies the header and detail rows of the reference in txRefNo to a newly generated
    ''' reference, then switches the form to that reference.
    ''' </summary>
    Private Sub btCopyRef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCopyRef.Click
        Dim sSql As String = ""
        Dim sSql2, sSqlDel, sSqlDtlDel As String
        Dim bFlag As Boolean
        Dim TekRefNo, RcvNo As String
        Dim rowAmt, partSeq As Integer

        RcvNo = ""
        bFlag = False
        TekRefNo = ""
        rowAmt = 0
        ' The new header seq_no is one more than the value gen.getSeqNo returns for mman_edi.
        partSeq = gen.getSeqNo("mman_edi")
        partSeq = partSeq + 1

        ' TekRefNo is generated before the duplicate check, and the SAOPER counter is advanced by
        ' gen.Updaterefno only after the header copy succeeds.
        TekRefNo = gen.GenerateRefno("SAOPER", "")

        SqlConn = Conn.OpenConnection("")
        Try
            'หารายการได้เพื่อปรับ Cancel status
            Dim sSqlDup As String = "Select * From mman_edi where reference_no = '" & TekRefNo & "'"
            Dim result As Integer = 0
            ' A positive SelectData result means the new reference is already in mman_edi, so the
            ' copy stops before inserting anything.
            result = Conn.SelectData(sSqlDup, "chkRef", SqlConn)
            If result > 0 Then
                MessageBox.Show("Reference ถูกใช้งานโดย ผู้ใช้ระบบท่่านอื่นแล้ว กรุณาบันทึกใหม่", "Warning!!!")
                Conn.CloseConnection(SqlConn)
                Exit Sub
            End If

            ' The INSERT ... SELECT copies every mman_edi row carrying the source reference. Each
            ' copy gets the new seq_no and reference, the login user and the server time, and
            ' keeps its other columns.
            sSql = "Insert INTO mman_edi(seq_no,reference_no,voyage, callsign, arrival_date, shipagent_code, company_tax_no, shipagent_tax_id, port_of_discharge, "
            sSql &= "edi_user_id, last_user, last_update, active_status,received_ctrn_no,processing_indicator,berth_no,company_branch,shipagent_branch) "
            sSql &= "select '" & partSeq.ToString & "','" & TekRefNo & "',voyage, callsign, arrival_date, shipagent_code, company_tax_no, shipagent_tax_id, port_of_discharge, "
            sSql &= "edi_user_id, '" & sLoginUser & "', getdate(), active_status,received_ctrn_no,processing_indicator,berth_no,company_branch,shipagent_branch "
            sSql &= " from mman_edi Where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "'"
            bFlag = Conn.Update_Insert_Delete_Data(sSql, SqlConn)
            If bFlag = True Then
                sSql2 = ""
                ' Detail rows keep their own seq_no from the source rows rather than partSeq.
                ' label_status and the four site label flags are reset to 'N', and active_status
                ' is set to 'Y'.
                sSql2 = "Insert INTO mman_bl_edi(seq_no,reference_no,voyage,callsign,arrival_date,priority_no,gwt,wt_unit ,total_pkg , pkg_unit, no_hbl, no_container,agent_code, container_opt_tax_id, container_opt_branch,"
                sSql2 &= " last_user, last_update, label_status, last_entry, active_status, label_status_bkk, label_status_lcb, label_status_md, label_status_b2b) "
                sSql2 &= " Select seq_no,'" & TekRefNo & "',voyage,callsign,arrival_date,priority_no,gwt,wt_unit ,total_pkg , pkg_unit, no_hbl, no_container,agent_code, container_opt_tax_id, container_opt_branch, "
                sSql2 &= "'" & sLoginUser & "',getdate(),'N',last_entry,'Y','N','N','N','N' "
                sSql2 &= " from mman_bl_edi Where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "'"
                bFlag = Conn.Update_Insert_Delete_Data(sSql2, SqlConn)
                MsgBox("Copy Reference : " & txRefNo.Text & " To Reference : " & TekRefNo & " Completed")
                ' After both inserts the counter is advanced and the form and grid are reloaded
                ' for the new reference before the connection closes.
                gen.Updaterefno("SAOPER")
                SetDataToUI(TekRefNo)
                Set_DataGrid(TekRefNo)
                Conn.CloseConnection(SqlConn)
            Else
                Conn.CloseConnection(SqlConn)
                MsgBox("Copy Reference : " & txRefNo.Text & " Failed ")
            End If
        Catch ex As Exception
            ' On an exception, header and detail rows already inserted under the new reference are
            ' deleted on the same connection to undo a partial copy.
            sSqlDel = "Delete From mman_edi where reference_no = '" & TekRefNo & "' "
            Conn.Update_Insert_Delete_Data(sSqlDel, SqlConn)
            sSqlDtlDel = "Delete From mman_bl_edi where reference_no = '" & TekRefNo & "' "
            Conn.Update_Insert_Delete_Data(sSqlDtlDel, SqlConn)
            Conn.CloseConnection(SqlConn)
            MsgBox("Copy Reference : " & txRefNo.Text & " Failed ")
        End Try
    End Sub

    ''' <summary>
    ''' Re-enables the header inputs, makes txRCVNo writable, and enables btSEdit so the edited
    ''' header can be saved.
    ''' </summary>
    Private Sub btEditH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEditH.Click
        txRCVNo.Enabled = True
        txRCVNo.ReadOnly = False
        txCallsign.Enabled = True

        txVoy.Enabled = True
        txUserId.Enabled = True
        txShipId.Enabled = True
        txComTaxNo.Enabled = True

        txPOD.Enabled = True
        dtpArrival.Enabled = True
        btSEdit.Enabled = True

    End Sub
End Class
