' Handles three header buttons on this form: exporting checked containers to a fixed-width
' BAPLIE.txt, copying a reference to a new reference number, and unlocking the header fields for
' editing. The export reads the EDI folder from Profile and the ship agent from shipagent. For
' each checked list item it then reads the baplie_bl_edi row, checks the required fields, pads
' each value into a fixed column and writes one line through Wlog. A missing required value
' deletes the file built so far and stops. The copy duplicates header, detail and rack rows with
' INSERT…SELECT and deletes rows under the new reference if an exception occurs. The shared fields
' SqlConn, ds, dt and dr are reassigned by every query.
Imports eman.Ralvirix.Com
Imports System
Imports TarCode.WinForms.BarcodeControls

Partial Public Class frmCLIS_ex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes one record per checked row of lsCLIS. The container number comes from the row's
    ''' second column. Values common to every record (agent code, voyage, arrival date, callsign,
    ''' processing code) are computed once before the loop. Per-container values are reset at the
    ''' top of each iteration, so a container with no matching row cannot carry over the previous
    ''' container's data.
    ''' </summary>
    Private Sub btExpPAT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExpPAT.Click
        ' With nothing checked, only the message is shown; the file and database are not touched.
        If lsCLIS.CheckedItems.Count <= 0 Then
            MsgBox("กรุณาเลือก Detail ในการ Export ข้อมูลด้วย")
        Else
            Dim strSelect, sPath, strRecord, strcontainer, strSelBL As String
            Dim srtagentCode, sttVoy, sttDate, sttCallsign As String
            Dim sttProcess, sttCneeCode, sttRCNNo As String
            Dim sttBl, sttUn, Last, Remark, ShedNo, sttStPos, sttPol, sttOPol, sttPod As String
            Dim sttTransit, sttFinalP, sttStatus, sttStAgent, CntrSzT, OWd2, sttOVHeight, sttOVLength As String
            Dim sttOVWidth, sttFtext, sttGweigt, GWtDec, sttReceive, sttDelivery, WtUnit, CntAct As String
            Dim sttCont_Type, msgS, sttSecondCall, sttLable, sttSecondVoy, sttSpaceHT, sttDengerous, strFreetext As String
            Dim strAgentCode, strAgentName, CntrMat, strSpaceTemp, sttType, sttContainerType, sttEnd As String
            strRecord = ""
            srtagentCode = ""
            sttVoy = ""
            sttDate = ""
            sttCallsign = ""
            sttRCNNo = ""
            sttCneeCode = ""
            sttProcess = ""
            SqlConn = Conn.OpenConnection("")
            strSelect = "select * from Profile "
            ds = Conn.SelectDataset(strSelect, "Profile", SqlConn)
            dt = ds.Tables("Profile")
            ' If several Profile rows have a non-empty pathEDIFile, the last one wins. If none do,
            ' sPathEDI keeps whatever value it already held.
            For Each dr In dt.Rows
                If dr("pathEDIFile").ToString <> "" Then sPathEDI = dr("pathEDIFile").ToString
            Next
            Conn.CloseConnection(SqlConn)
            'Check ว่ามีไฟล์เก่าหรือยังถ้ามีให้ลบออกก่อน
            If (System.IO.File.Exists(sPathEDI)) = True Then
                Kill(sPathEDI)
            End If
            Try
                ' sPathEDI is treated as a folder and the file name is appended straight onto it,
                ' so the stored path must end with a separator: C:\EDI\ gives C:\EDI\BAPLIE.txt.
                If Not System.IO.Directory.Exists(sPathEDI) Then
                    MkDir(sPathEDI)
                End If

                sPath = sPathEDI & "BAPLIE.txt"
                ' Records are appended whenever the file exists (see the Wlog branch), so a
                ' leftover BAPLIE.txt is removed first to keep runs from mixing.
                If (System.IO.File.Exists(sPath)) = True Then
                    Kill(sPath)
                End If
                SqlConn = Conn.OpenConnection(StrConn)
                ' The agent is looked up by the tax ID in txShipagentId. Rows(0) below needs a
                ' match; with no match the outer Catch shows the exception text.
                ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" & Replace(Trim(txShipagentId.Text), "'", "''") & "'", "ship", SqlConn)
                dt = ds.Tables("ship")
                Conn.CloseConnection(SqlConn)

                ' Truncate with Mid, then pad with FullSpace to the same width. Voyage (10) and
                ' callsign (7) follow the same pattern, so each value fills a fixed column.
                srtagentCode = gen.FullSpace(Mid(dt.Rows(0).Item("shipagent_code").ToString, 1, 13), 13)
                sttVoy = gen.FullSpace(Mid(txVoy.Text, 1, 10), 10)
                ' The invariant culture keeps the eight yyyyMMdd digits independent of the
                ' machine's regional settings.
                sttDate = dtpArrival.Value.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture)
                sttCallsign = gen.FullSpace(Mid(txCallsign.Text, 1, 7), 7)
                ' The RCN number and consignee code are emitted as blank fields of width 5.
                sttRCNNo = gen.FullSpace("", 5)
                sttCneeCode = gen.FullSpace("", 5)
                ' The comparison is case-insensitive: EXPORT gives 22 and IMPORT gives 23. Any
                ' other text leaves sttProcess empty, which adds nothing to the record and skips
                ' the import-only stowage check.
                If UCase(txProcessing.Text) = "EXPORT" Then
                    sttProcess = "22"
                ElseIf UCase(txProcessing.Text) = "IMPORT" Then
                    sttProcess = "23"
                End If
                Dim icount As Integer = 0

                ' icount holds the number of checked items and is compared with Cnt to detect the
                ' final checked container.
                For l = 0 To lsCLIS.Items.Count - 1
                    If lsCLIS.Items(l).Checked = True Then
                        icount = icount + 1
                    End If
                Next


                Dim Cnt As Integer = 0
                ' Walks all items rather than CheckedItems so the indices match lsCLIS.Items;
                ' unchecked rows only get their variables reset.
                For i = 0 To lsCLIS.Items.Count - 1
                    strSelBL = ""
                    Last = "N"
                    sttBl = ""
                    strcontainer = ""
                    sttStAgent = ""
                    sttUn = ""
                    sttPod = ""
                    sttPol = ""
                    sttOPol = ""
                    sttDelivery = ""
                    ShedNo = ""
                    sttTransit = ""
                    sttFinalP = ""
                    sttReceive = ""
                    sttStPos = ""
                    sttSecondCall = ""
                    sttSecondVoy = ""
                    CntrSzT = ""
                    CntAct = ""
                    sttStatus = ""
                    sttCont_Type = ""
                    CntrMat = ""
                    msgS = "'"
                    sttOVHeight = ""
                    sttFtext = ""
                    strFreetext = ""
                    sttOVLength = ""
                    sttOVWidth = ""
                    OWd2 = ""
                    strSpaceTemp = ""
                    sttType = ""
                    sttDengerous = ""
                    sttContainerType = ""
                    sttGweigt = ""
                    GWtDec = ""
                    WtUnit = ""
                    Remark = ""
                    strAgentName = ""
                    strAgentCode = ""
                    sttLable = ""
                    sttSpaceHT = ""
                    If lsCLIS.Items(i).Checked = True Then
                        Try
                            ' The container number is the first 12 characters of SubItems(1), and
                            ' the detail row is matched on it together with txRefNo.
                            strcontainer = Mid(lsCLIS.Items(i).SubItems(1).Text, 1, 12)
                            SqlConn = Conn.OpenConnection("")
                            strSelBL = "Select * from baplie_bl_edi where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "' and container_no = '" & Replace(strcontainer, "'", "''") & "'"
                            ds = Conn.SelectDataset(strSelBL, "SelBL", SqlConn)
                            dt = ds.Tables("SelBL")
                            Conn.CloseConnection(SqlConn)
                            ' If several rows match, each overwrites the fields, so the last row's
                            ' values are written. With no rows, every field stays "" and the blank
                            ' checks after the loop stop the export for that container.
                            For Each dr In dt.Rows
                                strcontainer = gen.FullSpace(strcontainer, 12)
                                ' A weight that is blank or exactly "0" counts as missing; a text
                                ' such as "0.00" does not match this test.
                                If Trim(dr("gwt").ToString) = "" OrElse dr("gwt").ToString = "0" Then
                                    MsgBox("Container No. : " & strcontainer & " Gross Weigth ไม่บันทึกค่า กรุณาแก้ไข")
                                    If System.IO.File.Exists(sPath) Then Kill(sPath)
                                    Exit Sub
                                Else
                                    Dim strFormat As String
                                    Dim Myarray() As String
                                    strFormat = gen.FormatNumber(dr("gwt").ToString, "2")
                                    ' Splits the formatted weight on the dot. For "1234.50" the
                                    ' parts are "1234" and "50": the integer part goes to
                                    ' FullSpaceFront with width 12, and up to three decimal digits
                                    ' go to FullZero with width 3. Without a dot the upper bound
                                    ' is 0 and the decimals become "000".
                                    Myarray = Split(strFormat, ".")

                                    Dim myupbound As Integer

                                    myupbound = UBound(Myarray)

                                    If myupbound > 0 Then
                                        sttGweigt = gen.FullSpaceFront(Myarray(0), 12)
                                        GWtDec = gen.FullZero(Mid(Myarray(1), 1, 3), 3)
                                    Else
                                        sttGweigt = gen.FullSpaceFront(Myarray(0), 12)
                                        GWtDec = "000"
                                    End If
                                End If
                                ' Each required-field check reports the container and field,
                                ' deletes any partial file and returns. The order of the checks
                                ' decides which missing field is reported first.
                                If Trim(dr("wt_unit").ToString) = "" Then
                                    MsgBox("Container No. : " & strcontainer & " Weight Unit is Null กรุณาแก้ไข")
                                    If System.IO.File.Exists(sPath) Then Kill(sPath)
                                    Exit Sub
                                Else
                                    WtUnit = gen.FullSpace(dr("wt_unit").ToString, 3)
                                End If
                                If Trim(dr("container_sizetype").ToString) = "" Then
                                    MsgBox("Container No. : " & strcontainer & " Container Size&&Type ไม่บันทึกค่า กรุณาแก้ไข")
                                    If System.IO.File.Exists(sPath) Then Kill(sPath)
                                    Exit Sub
                                End If
                                CntrSzT = gen.FullSpace(dr("container_sizetype").ToString, 4)
                                sttBl = gen.FullSpace(dr("bl_no").ToString, 35)
                                ' The stowage position is trimmed before padding; for imports it
                                ' must be non-blank.
                                sttStPos = gen.FullSpace(Trim(dr("stowage_position").ToString), 7)
                                If Trim(dr("pol").ToString) = "" Then
                                    MsgBox("Container No. : " & strcontainer & " POL ไม่บันทึกค่า กรุณาแก้ไข")
                                    If System.IO.File.Exists(sPath) Then Kill(sPath)
                                    Exit Sub
                                End If
                                sttPol = gen.FullSpace(dr("pol").ToString, 5)
                                If Trim(dr("original_pol").ToString) = "" Then
                                    MsgBox("Container No. : " & strcontainer & " Origin ไม่บันทึกค่า กรุณาแก้ไข")
                                    If System.IO.File.Exists(sPath) Then Kill(sPath)
                                    Exit Sub
                                End If
                                sttOPol = gen.FullSpace(dr("original_pol").ToString, 5)
                                If Trim(dr("pod").ToString) = "" Then
                                    MsgBox("Container No. : " & strcontainer & " POD ไม่บันทึกค่า กรุณาแก้ไข")
                                    If System.IO.File.Exists(sPath) Then Kill(sPath)
                                    Exit Sub
                                End If
                                sttPod = gen.FullSpace(dr("pod").ToString, 5)
                                sttTransit = gen.FullSpace(dr("transit_pod").ToString, 5)
                                sttFinalP = gen.FullSpace(dr("final_port").ToString, 5)
                                sttReceive = gen.FullSpace(dr("receipt_place").ToString, 5)
                                sttDelivery = gen.FullSpace(dr("delivery_place").ToString, 5)
                                If Trim(dr("container_opt_tax_id").ToString) = "" Then
                                    MsgBox("Container No. : " & strcontainer & " Container Operator ไม่บันทึกค่า กรุณาแก้ไข")
                                    If System.IO.File.Exists(sPath) Then Kill(sPath)
                                    Exit Sub
                                End If
                                sttStAgent = gen.FullSpace(dr("container_opt_tax_id").ToString, 13)
                                CntrMat = gen.FullSpace(dr("container_material").ToString, 1)
                                If Trim(dr("status").ToString) = "" Then
                                    MsgBox("Container No. : " & strcontainer & " Container Status Code ไม่บันทึกค่า กรุณาแก้ไข")
                                    If System.IO.File.Exists(sPath) Then Kill(sPath)
                                    Exit Sub
                                End If
                                sttStatus = gen.FullSpace(dr("status").ToString, 1)

                                ' Joins the reefer temperature (FullSpaceFront, width 3) with a
                                ' one-character message status into a single field.
                                msgS = gen.FullSpaceFront(dr("reefer_temperature").ToString, 3) & gen.FullSpace(dr("msg_status").ToString, 1)
                                sttDengerous = gen.FullSpace(Mid(dr("imo_class").ToString, 1, 3), 3)
                                sttOVHeight = gen.FullSpace(dr("overheight").ToString, 3)
                                sttOVLength = gen.FullSpace(dr("overlength").ToString, 3)
                                ' Right overwidth (sttOVWidth) and left overwidth (OWd2) sit next
                                ' to each other in the record, right first.
                                sttOVWidth = gen.FullSpace(dr("overwidth_right").ToString, 3)
                                OWd2 = gen.FullSpace(dr("overwidth_left").ToString, 3)
                                sttSpaceHT = gen.FullSpace("", 1)
                                ' The second vessel's callsign and voyage are truncated to 7 and
                                ' 10 characters, like the main callsign and voyage.
                                sttSecondCall = gen.FullSpace(Mid(dr("second_vessel_callsign").ToString, 1, 7), 7)
                                sttSecondVoy = gen.FullSpace(Mid(dr("second_voyage_no").ToString, 1, 10), 10)

                                SqlConn = Conn.OpenConnection(StrConn)
                                ' Looks up the operator by container_opt_tax_id; Trim strips the
                                ' padding added above. Rows(0) throws if no shipagent has that tax
                                ' ID, and the inner Catch then reports the container and stops.
                                ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" & Replace(Trim(sttStAgent), "'", "''") & "'", "shipcnee", SqlConn)
                                dt = ds.Tables("shipcnee")
                                Conn.CloseConnection(SqlConn)
                                strAgentCode = gen.FullSpace(Mid(dt.Rows(0).Item("shipagent_code").ToString, 1, 13), 13)
                                strAgentName = gen.FullSpace(Mid(dt.Rows(0).Item("shipagent_name").ToString, 1, 50), 50)

                                sttCont_Type = gen.FullSpace(dr("container_type").ToString, 2)
                                CntAct = gen.FullSpace(Mid(dr("container_action").ToString, 1, 1), 1)
                                sttLable = gen.FullSpace("", 3)
                                ' CR/LF, CR and LF are all removed so the remark cannot split the
                                ' record across lines; it is then cut to 21 characters.
                                Remark = Replace(Trim(dr("freetext_remark").ToString), vbCrLf, "")
                                Remark = Replace(Remark, vbCr, "")
                                Remark = Replace(Remark, vbLf, "")
                                Remark = gen.FullSpace(Mid(Remark, 1, 21), 21)
                                If Trim(dr("shed_number").ToString) = "" Then
                                    MsgBox("Container No. : " & strcontainer & " Shed No. ไม่บันทึกค่า กรุณาแก้ไข")
                                    If System.IO.File.Exists(sPath) Then Kill(sPath)
                                    Exit Sub
                                End If
                                ShedNo = gen.FullSpace(dr("shed_number").ToString, 4)
                            Next
                            ' Trailing filler of width 23 closes each record.
                            sttEnd = gen.FullSpace("", 23)
                            ' Cnt counts written containers and is reported in the completion
                            ' message.
                            Cnt = Cnt + 1
                            ' Last becomes "Y" only for the last checked container.
                            If icount = Cnt Then Last = "Y"

                            ' These checks compare values with "" after padding, so they only fire
                            ' when a field was never assigned. That happens when no baplie_bl_edi
                            ' row matched, because a found row already passed the per-field checks
                            ' above.
                            If sttStAgent = "" Then
                                MsgBox("Container No : " & strcontainer & " กรุณาใส่ค่า Container Operator ก่อน Export Data ")
                                If System.IO.File.Exists(sPath) Then Kill(sPath)
                                Exit Sub
                            End If
                            If sttPol = "" Then
                                MsgBox("Container No : " & strcontainer & " กรุณาใส่ค่า POL ก่อน Export Data ")
                                If System.IO.File.Exists(sPath) Then Kill(sPath)
                                Exit Sub
                            End If
                            If sttOPol = "" Then
                                MsgBox("Container No : " & strcontainer & " กรุณาใส่ค่า Place Origin ก่อน Export Data ")
                                If System.IO.File.Exists(sPath) Then Kill(sPath)
                                Exit Sub
                            End If
                            If sttPod = "" Then
                                MsgBox("Container No : " & strcontainer & " กรุณาใส่ค่า POD ก่อน Export Data ")
                                If System.IO.File.Exists(sPath) Then Kill(sPath)
                                Exit Sub
                            End If
                            If ShedNo = "" Then
                                MsgBox("Container No : " & strcontainer & " กรุณาใส่ค่า Shed No. ก่อน Export Data ")
                                If System.IO.File.Exists(sPath) Then Kill(sPath)
                                Exit Sub
                            End If
                            If CntrSzT = "" Then
                                MsgBox("Container No : " & strcontainer & " กรุณาใส่ค่า Container Size Type  ก่อน Export Data ")
                                If System.IO.File.Exists(sPath) Then Kill(sPath)
                                Exit Sub
                            End If
                            If sttStatus = "" Then
                                MsgBox("Container No : " & strcontainer & " กรุณาใส่ค่า Container Status Code ก่อน Export Data ")
                                If System.IO.File.Exists(sPath) Then Kill(sPath)
                                Exit Sub
                            End If
                            If sttGweigt = "" Then
                                MsgBox("Container No : " & strcontainer & " กรุณาใส่ค่า Gross Weight ก่อน Export Data ")
                                If System.IO.File.Exists(sPath) Then Kill(sPath)
                                Exit Sub
                            End If
                            If WtUnit = "" Then
                                MsgBox("Container No : " & strcontainer & " กรุณาใส่ค่า Gross Weight Unit ก่อน Export Data ")
                                If System.IO.File.Exists(sPath) Then Kill(sPath)
                                Exit Sub
                            End If
                            ' This compares the processing code set from the EXPORT/IMPORT words
                            ' above with "23".
                            If sttProcess = "23" Then
                                ' sttStPos is padded, so Trim is needed to detect a blank stowage
                                ' position on import records.
                                If Trim(sttStPos) = "" Then
                                    MsgBox("Container No : " & strcontainer & " Processing Indicator เป็น Import กรุณาใส่ค่า Stowage Position ก่อน Export Data ")
                                    If System.IO.File.Exists(sPath) Then Kill(sPath)
                                    Exit Sub
                                End If
                            End If

                            ' Concatenation order defines the columns. The arrival date appears
                            ' twice, followed by container, weight integer and decimals, unit,
                            ' size-type, callsign, consignee, RCN and B/L. Resizing or inserting
                            ' any field shifts every later column.
                            strRecord = srtagentCode & sttVoy & sttDate & sttDate & strcontainer & sttGweigt & GWtDec & WtUnit & CntrSzT & sttCallsign & sttCneeCode & sttRCNNo & sttBl
                            strRecord = strRecord & sttStPos & sttPol & sttOPol & sttPod & sttTransit & sttFinalP & sttReceive & sttDelivery & strAgentCode & CntrMat & sttStatus
                            strRecord = strRecord & msgS & sttDengerous & sttOVHeight & sttOVLength & sttOVWidth & OWd2 & sttSpaceHT & sttSecondCall & sttSecondVoy & strAgentName
                            strRecord = strRecord & sttCont_Type & CntAct & sttLable & Remark & sttProcess & ShedNo & sttEnd
                            'Write log
                            If (System.IO.File.Exists(sPath)) = True Then
                                Wlog.AppendLog(sPath, strRecord)
                            Else
                                Wlog.WriteLog(sPath, strRecord)
                            End If
                        Catch ex As Exception
                            ' An exception for one container shows its number and the error, and
                            ' the export stops with no partial file.
                            MsgBox(strcontainer & " " & ex.Message)
                            If System.IO.File.Exists(sPath) Then Kill(sPath)
                            Exit Sub
                        End Try
                    End If
                Next

                ' sXML is a shared flag; when it is True the two completion messages are
                ' suppressed.
                If sXML = False Then
                    MsgBox("Export File Complete : " & Cnt.ToString & "  Container(s)")
                    MsgBox("Export File To : " & sPath & " Already")
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Copies the reference in txRefNo, with all its detail and rack rows, under a newly generated
    ''' reference, then loads the new reference into the form.
    ''' </summary>
    Private Sub btCopyRef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCopyRef.Click
        Dim sqlst, strSelect, strdelete, strdeleteBL, strdeleteRack, strRef, sttNewRef As String
        Dim i, iRes, iFound As Integer
        sqlst = ""
        strRef = ""
        Dim IsOK As Boolean = False
        sttNewRef = ""
        iRes = 0
        ' The new seq_no is gen.getSeqNo("baplie_edi") plus one, and the new reference comes from
        ' GenerateRefno("CLIS", ""). Updaterefno("CLIS") is called only after the header insert
        ' succeeds.
        i = gen.getSeqNo("baplie_edi")
        i = i + 1
        sttNewRef = gen.GenerateRefno("CLIS", "")
        SqlConn = Conn.OpenConnection("")
        Try
            strSelect = "Select * From baplie_edi where reference_no = '" & sttNewRef & "'"
            iFound = 0
            ' If the generated reference already exists in baplie_edi, the user is warned and
            ' nothing is inserted.
            iFound = Conn.SelectData(strSelect, "chkRef", SqlConn)
            If iFound > 0 Then
                Call MessageBox.Show("Reference ถูกใช้งานโดย ผู้ใช้ระบบท่่านอื่นแล้ว กรุณาบันทึกใหม่", "Warning!!!")
                Conn.CloseConnection(SqlConn)
                Exit Sub
            End If
            ' INSERT…SELECT copies the header row for txRefNo. It replaces seq_no and reference_no
            ' with the new values and sets last_user to the login user and last_update to the
            ' server's getdate().
            sqlst = "Insert INTO baplie_edi( seq_no, reference_no,received_ctrn_no, shipagent_code, voyage, arrival_date, callsign, processing_indicator,"
            sqlst = sqlst & "shipagent_tax_id, shipagent_branch,  edi_user_id,   last_user,  last_update, active_status) "
            sqlst = sqlst & "select '" & i.ToString & "','" & sttNewRef & "',received_ctrn_no, shipagent_code, voyage, arrival_date, callsign, processing_indicator,  "
            sqlst = sqlst & "shipagent_tax_id, shipagent_branch,  edi_user_id, '" & Replace(sLoginUser, "'", "''") & "', getdate(), active_status "
            sqlst = sqlst & " from baplie_edi Where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "'"
            IsOK = Conn.Update_Insert_Delete_Data(sqlst, SqlConn)
            If IsOK = True Then
                Dim Qwb, Qrf As String
                Qwb = ""
                SqlConn = Conn.OpenConnection("")
                ' Detail rows keep their seq_no and priority_no but get the new reference.
                ' last_entry, label_status and the four label_status_* columns are reset to 'N'.
                ' The INSERT column list and the SELECT list must stay in the same order, column
                ' for column.
                Qwb = "Insert INTO baplie_bl_edi(seq_no, priority_no, reference_no, voyage, callsign, arrival_date,  bl_no, container_no, container_opt_tax_id, conrtainer_opt_branch,pol,original_pol, pod, delivery_place,"
                Qwb = Qwb & "shed_number, transit_pod, final_port, stowage_position, second_vessel_callsign, second_voyage_no, container_sizetype, container_action, status, container_type,"
                Qwb = Qwb & "container_material, reefer_temperature, msg_status, overheight, overlength_fore, overlength_after, overwidth_right, overwidth_left, seal_no, un_number, imo_class, commodity_name, "
                Qwb = Qwb & "gwt, wt_unit, freetext_remark, last_user, last_update, last_entry, label_status, active_status,container_length,container_height,container_weight,container_size, label_status_bkk, label_status_lcb, label_status_md, label_status_b2b,container_status_seq,cnee_name) "
                Qwb = Qwb & " Select seq_no, priority_no, '" & sttNewRef & "', voyage, callsign, arrival_date,  bl_no, container_no, container_opt_tax_id, conrtainer_opt_branch,pol,original_pol, pod, delivery_place,"
                Qwb = Qwb & "shed_number, transit_pod, final_port, stowage_position, second_vessel_callsign, second_voyage_no, container_sizetype, container_action, status, container_type,"
                Qwb = Qwb & "container_material, reefer_temperature, msg_status, overheight, overlength_fore, overlength_after, overwidth_right, overwidth_left, seal_no, un_number, imo_class, commodity_name, "
                Qwb = Qwb & "gwt, wt_unit, freetext_remark,'" & Replace(sLoginUser, "'", "''") & "',getdate(),'N','N',active_status,container_length,container_height,container_weight,container_size,'N','N','N','N',container_status_seq,cnee_name "
                Qwb = Qwb & "from baplie_bl_edi Where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "'"
                IsOK = Conn.Update_Insert_Delete_Data(Qwb, SqlConn)

                Qrf = ""
                ' Rack rows are copied only when the detail insert reported success.
                If IsOK = True Then
                    Qrf = "Insert INTO baplie_rack_det(reference_no,seq_no, bl_no, container_no, rack_no, rack_description, container_wt, last_entry) "
                    Qrf = Qrf & " Select '" & sttNewRef & "',seq_no, bl_no, container_no, rack_no, rack_description, container_wt, last_entry "
                    Qrf = Qrf & "from baplie_rack_det Where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "'"
                    IsOK = Conn.Update_Insert_Delete_Data(Qrf, SqlConn)
                End If
                MsgBox("Copy Reference : " & txRefNo.Text & " To Reference : " & sttNewRef & " Completed")
                gen.Updaterefno("CLIS")
                ' Reloads the header and grid from the new reference, so the form now shows the
                ' copy rather than the source.
                Call SetDataToUI(sttNewRef)
                Call Set_DataGrid(sttNewRef)
                Conn.CloseConnection(SqlConn)
            Else
                Conn.CloseConnection(SqlConn)
                MsgBox("Copy Reference : " & txRefNo.Text & " Failed ")
            End If
        Catch ex As Exception
            ' On an exception, rows under the new reference are deleted from all three tables to
            ' undo a copy that stopped partway.
            strdelete = "Delete From baplie_edi where reference_no = '" & sttNewRef & "' "
            Conn.Update_Insert_Delete_Data(strdelete, SqlConn)

            strdeleteBL = "Delete From baplie_bl_edi where reference_no = '" & sttNewRef & "' "
            Conn.Update_Insert_Delete_Data(strdeleteBL, SqlConn)

            strdeleteRack = "Delete From baplie_rack_det where reference_no = '" & sttNewRef & "'"
            Conn.Update_Insert_Delete_Data(strdeleteRack, SqlConn)

            Conn.CloseConnection(SqlConn)
            MsgBox("Copy Reference : " & txRefNo.Text & " Failed ")
        End Try

    End Sub
    ''' <summary>
    ''' Unlocks the header inputs and enables btSaveH; nothing in this method locks them again.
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
