' Records the customs "accept" responses carried in a received XML file: it writes a response_file
' row for the reference, logs each message in response_msg, and marks the matching manifest,
' vessel, container or cancellation records as accepted. The message type in the DocumentControl
' table picks one of five document families (VSL, CTL, MBL, CLS, CCL), and its suffix (_BKK, _LCB,
' _MD, _OPS, _B2B or none) picks which status column is written. The steps run in a fixed order:
' resolve the department, reset the response_file row, then handle each ManifestAccept row with
' its own connection. Every statement is built as SQL text, with single quotes in values doubled,
' and run through Conn.
Imports System
Imports System.Text.RegularExpressions
Imports Microsoft.Win32

Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Imports ZenneLin.gen
Imports ZenneLin.modGlobal
Imports ZenneLin.modGParam
Imports ZenneLin.modData

Imports TarCode

Partial Public Class SendReceive
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer Defined Functions "

    ''' <summary>
    ''' Takes a parsed response DataSet and the received file name. It reads MessageType,
    ''' ReferenceNumber and RegistrationID from the first DocumentControl row, then applies each
    ''' ManifestAccept row. A message type outside the five known families leaves the database
    ''' untouched apart from the department lookup, because every later branch tests the same type
    ''' lists.
    ''' </summary>
    Private Sub SetDataFromXMLAccept(ByVal ds As DataSet, ByVal rcvfileName As String)
        Dim DocumentNo As String
        Dim PortCode As String
        Dim strMessage As String
        Dim strSQL As String
        Dim MsgType As String
        Dim ReceivedControlNumber As String
        Dim dtCtrl As DataTable
        Dim dtMan As DataTable
        Dim drMan As Object
        Dim SeqNo As Integer

        Dim doc_type As String
        Dim RefNo As String
        Dim RefID As String
        Dim strField As String
        Dim strValue As String
        Dim strWhere As String
        Dim Deptcode As String

        Try
            dtCtrl = New DataTable
            dtMan = New DataTable
            ' Both tables must exist in the DataSet. If either is absent, ds.Tables returns
            ' Nothing, the Rows access below throws, and the outer Catch closes the connection and
            ' rethrows. The two New DataTable objects created just above are replaced here and
            ' never used.
            dtCtrl = ds.Tables("DocumentControl")
            dtMan = ds.Tables("ManifestAccept")

            ' Nothing is written unless there is at least one control row and at least one message
            ' row. VB's And evaluates both sides, so both tables must be non-null even when the
            ' first count is zero.
            If dtCtrl.Rows.Count > 0 And dtMan.Rows.Count > 0 Then
                ' The file name, reference number and registration ID have their single quotes
                ' doubled once here. Every SQL string below then reuses these escaped values as
                ' they are, without escaping them again.
                rcvfileName = Replace(rcvfileName, "'", "''")
                ' Only the first DocumentControl row is read. Any further control rows in the file
                ' are ignored.
                RefNo = Replace(dtCtrl.Rows(0).Item("ReferenceNumber").ToString, "'", "''")
                MsgType = dtCtrl.Rows(0).Item("MessageType").ToString
                RefID = Replace(dtCtrl.Rows(0).Item("RegistrationID").ToString, "'", "''")
                strSQL = ""
                Deptcode = ""

                SqlConn = Conn.OpenConnection("")
                ' B2B message types use the fixed department code "B2B". All other types look up
                ' the department whose ConversionID equals the file's RegistrationID.
                If MsgType = "VSEA_B2B" Or MsgType = "SAOA_B2B" Or MsgType = "CLSA_B2B" Or MsgType = "MMAA_B2B" Or MsgType = "CAMA_B2B" Then
                    Deptcode = "B2B"
                Else
                    ' The ds parameter is overwritten by this lookup. That does no harm, because
                    ' dtCtrl and dtMan already hold the file's tables.
                    strSQL = "Select * From department where ConversionID = '" & RefID & "' "
                    ds = Conn.SelectDataset(strSQL, "SelDepart", SqlConn)
                    dt = ds.Tables("SelDepart")
                    ' If several departments share the ConversionID, the last row returned wins.
                    ' If none match, Deptcode stays "", and the later deletes, updates and inserts
                    ' then work on rows whose DepartID is empty.
                    For Each dr In dt.Rows
                        Deptcode = Replace(dr.Item("DepartID").ToString, "'", "''")
                    Next
                End If
                Conn.CloseConnection(SqlConn)

                SqlConn = Conn.OpenConnection("")

                ' Before any message is applied, the single response_file row for this reference,
                ' department and doc type is replaced. Example: an MMAA_LCB file for reference R1
                ' in department D deletes any MBL row for R1/D and inserts a fresh one with seq_no
                ' 1, status 'N' and an empty doc_no. The per-message updates below then fill in
                ' doc_no.
                If MsgType = "VSEA" Or MsgType = "VSEA_BKK" Or MsgType = "VSEA_LCB" Or MsgType = "VSEA_MD" Or MsgType = "VSEA_OPS" Or MsgType = "VSEA_B2B" Then
                    doc_type = "VSL"
                    ' Errors from the delete or insert are caught and dropped here, so processing
                    ' continues to the messages even if response_file could not be reset.
                    Try
                        strWhere = "Delete from response_file Where reference_no = '" & RefNo & "' and DepartID = '" & Deptcode & "' and doc_type = '" & doc_type & "'"
                        Conn.Update_Insert_Delete_Data(strWhere, SqlConn)

                        strField = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        ' getdate() is evaluated by the database, so file_date is server time
                        ' rather than client time.
                        strValue = strField & "(1,'" & rcvfileName & "',getdate(),'N','','" & doc_type & "','" & RefNo & "','" & Deptcode & "')"
                        Conn.Update_Insert_Delete_Data(strValue, SqlConn)
                    Catch ex As Exception

                    End Try
                ElseIf MsgType = "SAOA" Or MsgType = "SAOA_BKK" Or MsgType = "SAOA_LCB" Or MsgType = "SAOA_MD" Or MsgType = "SAOA_OPS" Or MsgType = "SAOA_B2B" Then
                    ' Same delete-then-insert reset as the VSL branch, keyed on doc type CTL.
                    doc_type = "CTL"
                    Try
                        strWhere = "Delete from response_file Where reference_no = '" & RefNo & "' and DepartID = '" & Deptcode & "' and doc_type = '" & doc_type & "'"
                        Conn.Update_Insert_Delete_Data(strWhere, SqlConn)

                        strField = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        strValue = strField & "(1,'" & rcvfileName & "',getdate(),'N','','" & doc_type & "','" & RefNo & "','" & Deptcode & "')"
                        Conn.Update_Insert_Delete_Data(strValue, SqlConn)
                    Catch ex As Exception

                    End Try
                ElseIf MsgType = "MMAA" Or MsgType = "MMAA_BKK" Or MsgType = "MMAA_LCB" Or MsgType = "MMAA_MD" Or MsgType = "MMAA_OPS" Or MsgType = "MMAA_B2B" Then
                    ' Same reset for doc type MBL.
                    doc_type = "MBL"
                    Try
                        strWhere = "Delete from response_file Where reference_no = '" & RefNo & "' and DepartID = '" & Deptcode & "' and doc_type = '" & doc_type & "'"
                        Conn.Update_Insert_Delete_Data(strWhere, SqlConn)

                        strField = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        strValue = strField & "(1,'" & rcvfileName & "',getdate(),'N','','" & doc_type & "','" & RefNo & "','" & Deptcode & "')"
                        Conn.Update_Insert_Delete_Data(strValue, SqlConn)
                    Catch ex As Exception

                    End Try
                ElseIf MsgType = "CLSA" Or MsgType = "CLSA_BKK" Or MsgType = "CLSA_LCB" Or MsgType = "CLSA_MD" Or MsgType = "CLSA_OPS" Or MsgType = "CLSA_B2B" Then
                    ' Same reset for doc type CLS.
                    doc_type = "CLS"
                    Try
                        strWhere = "Delete from response_file Where reference_no = '" & RefNo & "' and DepartID = '" & Deptcode & "' and doc_type = '" & doc_type & "'"
                        Conn.Update_Insert_Delete_Data(strWhere, SqlConn)

                        strField = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        strValue = strField & "(1,'" & rcvfileName & "',getdate(),'N','','" & doc_type & "','" & RefNo & "','" & Deptcode & "')"
                        Conn.Update_Insert_Delete_Data(strValue, SqlConn)
                    Catch ex As Exception

                    End Try
                ElseIf MsgType = "CAMA" Or MsgType = "CAMA_BKK" Or MsgType = "CAMA_LCB" Or MsgType = "CAMA_MD" Or MsgType = "CAMA_OPS" Or MsgType = "CAMA_B2B" Then
                    ' Same reset for doc type CCL.
                    doc_type = "CCL"
                    Try
                        strWhere = "Delete from response_file Where reference_no = '" & RefNo & "' and DepartID = '" & Deptcode & "' and doc_type = '" & doc_type & "'"
                        Conn.Update_Insert_Delete_Data(strWhere, SqlConn)

                        strField = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        strValue = strField & "(1,'" & rcvfileName & "',getdate(),'N','','" & doc_type & "','" & RefNo & "','" & Deptcode & "')"
                        Conn.Update_Insert_Delete_Data(strValue, SqlConn)
                    Catch ex As Exception

                    End Try
                End If
                Conn.CloseConnection(SqlConn)
                ' SeqNo starts at 0 so the first handled message reads the stored sequence value
                ' from the database. Each later message in the same file adds one to it in memory.
                SeqNo = 0
                ' Each ManifestAccept row is one response message. Its control number, port,
                ' document number and text are quote-escaped before they are put into SQL.
                For Each drMan In dtMan.Rows
                    ReceivedControlNumber = Replace(drMan("ReceivedControlNumber").ToString, "'", "''")
                    PortCode = Replace(drMan("PortCode").ToString, "'", "''")
                    DocumentNo = Replace(drMan("DocumentNumber").ToString, "'", "''")
                    ' strMessage is the escaped text used in SQL. The MBL branch rereads the raw
                    ' Message column when it extracts a declaration number.
                    strMessage = drMan("Message").ToString
                    strMessage = Replace(strMessage, "'", "''")

                    strSQL = ""
                    strField = ""

                    If MsgType = "VSEA" Or MsgType = "VSEA_BKK" Or MsgType = "VSEA_LCB" Or MsgType = "VSEA_MD" Or MsgType = "VSEA_OPS" Or MsgType = "VSEA_B2B" Then
                        doc_type = "VSL"
                        If SeqNo = 0 Then
                            ' The argument is a table name and a where clause joined into one
                            ' string. Example: if getSeqNoString yields 41 for VSL rows, a file
                            ' with three messages inserts seq_no 42, 43 and 44.
                            SeqNo = gen.getSeqNoString("response_msg  where  doc_type = '" & doc_type & "'") + 1
                        Else
                            SeqNo = SeqNo + 1
                        End If

                        ' Each message opens and closes its own connection, so one message's
                        ' statements finish before the next message starts.
                        SqlConn = Conn.OpenConnection("")
                        ' This update filters on reference, doc type and DepartID, so only this
                        ' department's row for that reference is touched. Because each
                        ' message overwrites doc_no, the last message's DocumentNumber is what
                        ' remains.
                        strField = "Update response_file Set file_date = getdate(),doc_no = '" & DocumentNo & "'"
                        strValue = strField & ",doc_type = '" & doc_type & "' where reference_no = '" & RefNo & "' and doc_type = '" & doc_type & "' and DepartID = '" & Deptcode & "'"
                        Conn.Update_Insert_Delete_Data(strValue, SqlConn)

                        ' Each message adds one response_msg row with status 'A'. It carries the
                        ' RegistrationID as response_no and the department code, so the rows can
                        ' be listed per reference and department.
                        strField = "Insert Into response_msg(seq_no, file_name, created_date, doc_no, doc_type, port_code, item_no, msg_code, msg_desc, msg_status, response_no, reference_no, receive_ctrn_no,DepartID)values"
                        strValue = strField & "('" & SeqNo.ToString & "','" & rcvfileName & "',getdate(),'" & DocumentNo & "','" & doc_type & "','" & PortCode & "',null,'','" & strMessage & "','A','" & RefID & "','" & RefNo & "','" & ReceivedControlNumber & "','" & Deptcode & "')"
                        Conn.Update_Insert_Delete_Data(strValue, SqlConn)

                        strWhere = ""
                        ' The suffix picks the per-office flag column. Example: VSEA_BKK writes
                        ' flag_accept_bkk, and plain VSEA writes flag_accept.
                        Select Case MsgType
                            Case "VSEA"
                                strWhere = ""
                            Case "VSEA_BKK"
                                strWhere = "_bkk"
                            Case "VSEA_LCB"
                                strWhere = "_lcb"
                            Case "VSEA_MD"
                                strWhere = "_md"
                            Case "VSEA_OPS"
                                strWhere = "_ops"
                            Case "VSEA_B2B"
                                strWhere = "_b2b"
                        End Select
                        ' The closing notice sets the flag to 'O' for the reference and discharge
                        ' port. The comparison runs on the escaped text, which makes no difference
                        ' here because the literal contains no quote.
                        If UCase(strMessage) = "VESSEL CLOSED / ACTUAL DATE ACCEPT" Then
                            strSQL = "Update cusrep_det_edi Set flag_accept" & strWhere & " = 'O' Where reference_no = '" & RefNo & "' and port_of_discharge = '" & PortCode & "'"
                        Else
                            ' An ordinary accept sets 'A' and stores the control number, but only
                            ' where the flag is not already 'O'. A vessel marked closed therefore
                            ' keeps that state even if accept messages are processed after it.
                            strSQL = "Update cusrep_det_edi Set flag_accept" & strWhere & " = 'A',received_ctrn_no = '" & ReceivedControlNumber & "' Where reference_no = '" & RefNo & "' and port_of_discharge = '" & PortCode & "' and flag_accept" & strWhere & " <> 'O'"
                        End If
                        Conn.Update_Insert_Delete_Data(strSQL, SqlConn)

                        ' Only plain VSEA copies the control number onward to the header and the
                        ' related vessel, manifest and bay-plan tables. The office variants update
                        ' only their own flag column above.
                        If MsgType = "VSEA" Then
                            strSQL = "Update cusrep_edi Set received_ctrn_no = '" & ReceivedControlNumber & "' Where reference_no = '" & RefNo & "'"
                            Conn.Update_Insert_Delete_Data(strSQL, SqlConn)

                            ' The header and detail rows for the reference are joined, so each
                            ' detail row gives a voyage, callsign, indicator, arrival date and
                            ' discharge port. These values identify the matching rows in the other
                            ' EDI tables.
                            strSQL = "Select h.callsign,h.processing_indicator,d.voyage,d.arrival_date,d.port_of_discharge from cusrep_edi h,cusrep_det_edi d where h.reference_no = d.reference_no and h.reference_no = '" & RefNo & "'"
                            ds = Conn.SelectDataset(strSQL, "SelVSL", SqlConn)
                            dt = ds.Tables("SelVSL")
                            Dim strSQL2 As String
                            Dim strSQL3 As String
                            Dim strSQL4 As String
                            Dim strSQL5 As String
                            Dim strVoyage As String
                            Dim strCallsign As String
                            Dim strIndicator As String
                            Dim strDischarge As String
                            ' This runs again for every message in the file, so the control number
                            ' of the last message processed is the one left in these tables.
                            For Each dr In dt.Rows
                                strVoyage = Replace(dr("voyage").ToString, "'", "''")
                                strCallsign = Replace(dr("callsign").ToString, "'", "''")
                                strIndicator = Replace(dr("processing_indicator").ToString, "'", "''")
                                strDischarge = Replace(dr("port_of_discharge").ToString, "'", "''")

                                ' A row with a null arrival_date is skipped, since no stored
                                ' date could match it.
                                If Not IsDBNull(dr("arrival_date")) Then
                                ' vessel_edi and mman_edi are matched on voyage, callsign, arrival
                                ' date, indicator and discharge port.
                                strSQL2 = "Update vessel_edi Set received_ctrn_no = '" & ReceivedControlNumber & "' where voyage = '" & strVoyage & "' and callsign = '" & strCallsign & "' "
                                ' The arrival date is rewritten as "yyyy-MM-dd HH:mm:ss" so it
                                ' compares as a literal against the stored value.
                                strSQL2 = strSQL2 & "and arrival_date = '" & CDate(dr("arrival_date").ToString).ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "' and processing_indicator = '" & strIndicator & "' and port_of_discharge = '" & strDischarge & "'"
                                ' arrival_date is turned into text and parsed back with CDate,
                                ' both in the current culture, before it is formatted as a fixed
                                ' invariant pattern.
                                Conn.Update_Insert_Delete_Data(strSQL2, SqlConn)

                                strSQL3 = "Update mman_edi Set received_ctrn_no = '" & ReceivedControlNumber & "' where voyage = '" & strVoyage & "' and callsign = '" & strCallsign & "' "
                                strSQL3 = strSQL3 & "and arrival_date = '" & CDate(dr("arrival_date").ToString).ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "' and processing_indicator = '" & strIndicator & "' and port_of_discharge = '" & strDischarge & "'"
                                Conn.Update_Insert_Delete_Data(strSQL3, SqlConn)

                                ' hman_edi is matched without the discharge port, so it can update
                                ' rows for every port sharing the voyage, callsign, date and
                                ' indicator.
                                strSQL4 = "Update hman_edi Set received_ctrn_no = '" & ReceivedControlNumber & "' where voyage = '" & strVoyage & "' and callsign = '" & strCallsign & "' "
                                strSQL4 = strSQL4 & "and arrival_date = '" & CDate(dr("arrival_date").ToString).ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "' and processing_indicator = '" & strIndicator & "' "
                                Conn.Update_Insert_Delete_Data(strSQL4, SqlConn)

                                ' baplie_edi is also matched without the discharge port.
                                strSQL5 = "Update baplie_edi Set received_ctrn_no = '" & ReceivedControlNumber & "' where voyage = '" & strVoyage & "' and callsign = '" & strCallsign & "' "
                                strSQL5 = strSQL5 & "and processing_indicator = '" & strIndicator & "' and arrival_date = '" & CDate(dr("arrival_date").ToString).ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'"
                                Conn.Update_Insert_Delete_Data(strSQL5, SqlConn)
                                End If
                            Next
                        End If
                        Conn.CloseConnection(SqlConn)
                    ElseIf MsgType = "SAOA" Or MsgType = "SAOA_BKK" Or MsgType = "SAOA_LCB" Or MsgType = "SAOA_MD" Or MsgType = "SAOA_OPS" Or MsgType = "SAOA_B2B" Then
                        ' CTL messages mark the row in mman_bl_edi whose container_opt_tax_id
                        ' equals the message's DocumentNumber.
                        doc_type = "CTL"
                        If SeqNo = 0 Then
                            SeqNo = gen.getSeqNoString("response_msg  where doc_type = '" & doc_type & "'") + 1
                        Else
                            SeqNo = SeqNo + 1
                        End If

                        SqlConn = Conn.OpenConnection("")
                        strField = "Update response_file Set file_date = getdate(),doc_no = '" & DocumentNo & "'"
                        strValue = strField & ",doc_type = '" & doc_type & "' where reference_no = '" & RefNo & "' and doc_type = '" & doc_type & "' and DepartID = '" & Deptcode & "'"
                        Conn.Update_Insert_Delete_Data(strValue, SqlConn)

                        strField = "Insert Into response_msg(seq_no, file_name, created_date, doc_no, doc_type, port_code, item_no, msg_code, msg_desc, msg_status, response_no, reference_no, receive_ctrn_no,DepartID)values"
                        strValue = strField & "('" & SeqNo.ToString & "','" & rcvfileName & "',getdate(),'" & DocumentNo & "','" & doc_type & "','" & PortCode & "',null,'','" & strMessage & "','A','" & RefID & "','" & RefNo & "','" & ReceivedControlNumber & "','" & Deptcode & "')"
                        Conn.Update_Insert_Delete_Data(strValue, SqlConn)

                        ' The Select always assigns strSQL, because this branch is entered only
                        ' for the six listed CTL types, each of which has a Case.
                        Select Case MsgType
                            Case "SAOA"
                                strSQL = "Update mman_bl_edi Set label_status = 'A' Where reference_no = '" & RefNo & "' and container_opt_tax_id = '" & DocumentNo & "'"
                            Case "SAOA_BKK"
                                strSQL = "Update mman_bl_edi Set label_status_bkk = 'A' Where reference_no = '" & RefNo & "' and container_opt_tax_id = '" & DocumentNo & "'"
                            Case "SAOA_LCB"
                                strSQL = "Update mman_bl_edi Set label_status_lcb = 'A' Where reference_no = '" & RefNo & "' and container_opt_tax_id = '" & DocumentNo & "'"
                            Case "SAOA_MD"
                                strSQL = "Update mman_bl_edi Set label_status_md = 'A' Where reference_no = '" & RefNo & "' and container_opt_tax_id = '" & DocumentNo & "'"
                            Case "SAOA_OPS"
                                strSQL = "Update mman_bl_edi Set label_status_ops = 'A' Where reference_no = '" & RefNo & "' and container_opt_tax_id = '" & DocumentNo & "'"
                            Case "SAOA_B2B"
                                strSQL = "Update mman_bl_edi Set label_status_b2b = 'A' Where reference_no = '" & RefNo & "' and container_opt_tax_id = '" & DocumentNo & "'"
                        End Select
                        Conn.Update_Insert_Delete_Data(strSQL, SqlConn)
                        Conn.CloseConnection(SqlConn)

                    ElseIf MsgType = "MMAA" Or MsgType = "MMAA_BKK" Or MsgType = "MMAA_LCB" Or MsgType = "MMAA_MD" Or MsgType = "MMAA_OPS" Or MsgType = "MMAA_B2B" Then
                        ' MBL messages also get a red-status flag and a declaration number, taken
                        ' from the message text.
                        doc_type = "MBL"
                        Dim strRed As String
                        Dim strTxt, strTxt2 As String
                        strRed = "" : strTxt2 = ""
                        If SeqNo = 0 Then
                            SeqNo = gen.getSeqNoString("response_msg  where doc_type = '" & doc_type & "'") + 1
                        Else
                            SeqNo = SeqNo + 1
                        End If

                        SqlConn = Conn.OpenConnection("")
                        strField = "Update response_file Set file_date = getdate(),doc_no = '" & DocumentNo & "'"
                        strValue = strField & ",doc_type = '" & doc_type & "' where reference_no = '" & RefNo & "' and doc_type = '" & doc_type & "' and DepartID = '" & Deptcode & "'"
                        Conn.Update_Insert_Delete_Data(strValue, SqlConn)

                        strTxt = ""
                        ' The declaration number is taken from the first 16 characters of the raw
                        ' message. Example: "A123-4567 ACCEPTED" gives "A123-4567 ACCEPT", which
                        ' becomes "A1234567 ACCEPT" after the hyphens are removed and the ends
                        ' trimmed. A shorter message yields all of its characters.
                        strTxt = Mid(drMan("Message").ToString, 1, 16)
                        ' When that prefix contains "MASTER SEA" in any case, no declaration
                        ' number is stored, and Dec_no is set to "".
                        If InStr(UCase(strTxt), "MASTER SEA") > 0 Then
                            strTxt = ""
                        Else
                            strTxt = Trim(strTxt.Replace("-", ""))
                        End If
                        ' Quotes are doubled only after the hyphen removal and trim, so the stored
                        ' value matches the cleaned text.
                        strTxt = Replace(strTxt, "'", "''")
                        ' This tests for a word starting with "RED" in the message, so "RED" inside
                        ' a word (REGISTERED) does not set RedStatus to 1 and msg_code to "RED".
                        If Regex.IsMatch(strMessage, "\bRED", RegexOptions.IgnoreCase) Then
                            ' strRed feeds the RedStatus column, and strTxt2 becomes the msg_code
                            ' of the response_msg row.
                            strRed = "1"
                            strTxt2 = "RED"
                        Else
                            strRed = "0"
                            strTxt2 = ""
                        End If
                        strField = "Insert Into response_msg(seq_no, file_name, created_date, doc_no, doc_type, port_code, item_no, msg_code, msg_desc, msg_status, response_no, reference_no, receive_ctrn_no,DepartID)values"
                        ' Unlike the other branches, the MBL insert fills msg_code, with "RED" or
                        ' an empty string.
                        strValue = strField & "('" & SeqNo.ToString & "','" & rcvfileName & "',getdate(),'" & DocumentNo & "','" & doc_type & "','" & PortCode & "',null,'" & strTxt2 & "','" & strMessage & "','A','" & RefID & "','" & RefNo & "','" & ReceivedControlNumber & "','" & Deptcode & "')"
                        Conn.Update_Insert_Delete_Data(strValue, SqlConn)

                        ' Only plain MMAA writes RedStatus and Dec_no along with label_status. The
                        ' office variants set only their own label_status column to 'A'.
                        Select Case MsgType
                            Case "MMAA"
                                strSQL = "Update hman_bl_edi Set label_status = 'A',RedStatus = '" & strRed & "', Dec_no = '" & strTxt & "' Where reference_no = '" & RefNo & "' and bl_no = '" & DocumentNo & "'"
                            Case "MMAA_BKK"
                                strSQL = "Update hman_bl_edi Set label_status_bkk = 'A' Where reference_no = '" & RefNo & "' and bl_no = '" & DocumentNo & "'"
                            Case "MMAA_LCB"
                                strSQL = "Update hman_bl_edi Set label_status_lcb = 'A' Where reference_no = '" & RefNo & "' and bl_no = '" & DocumentNo & "'"
                            Case "MMAA_MD"
                                strSQL = "Update hman_bl_edi Set label_status_md = 'A' Where reference_no = '" & RefNo & "' and bl_no = '" & DocumentNo & "'"
                            Case "MMAA_OPS"
                                strSQL = "Update hman_bl_edi Set label_status_ops = 'A' Where reference_no = '" & RefNo & "' and bl_no = '" & DocumentNo & "'"
                            Case "MMAA_B2B"
                                strSQL = "Update hman_bl_edi Set label_status_b2b = 'A' Where reference_no = '" & RefNo & "' and bl_no = '" & DocumentNo & "'"
                        End Select
                        Conn.Update_Insert_Delete_Data(strSQL, SqlConn)

                        Conn.CloseConnection(SqlConn)
                    ElseIf MsgType = "CLSA" Or MsgType = "CLSA_BKK" Or MsgType = "CLSA_LCB" Or MsgType = "CLSA_MD" Or MsgType = "CLSA_OPS" Or MsgType = "CLSA_B2B" Then
                        ' CLS messages mark the baplie_bl_edi row whose container_no equals the
                        ' DocumentNumber.
                        doc_type = "CLS"
                        If SeqNo = 0 Then
                            SeqNo = gen.getSeqNoString("response_msg  where doc_type = '" & doc_type & "'") + 1
                        Else
                            SeqNo = SeqNo + 1
                        End If

                        SqlConn = Conn.OpenConnection("")
                        strField = "Update response_file Set file_date = getdate(),doc_no = '" & DocumentNo & "'"
                        strValue = strField & ",doc_type = '" & doc_type & "' where reference_no = '" & RefNo & "' and doc_type = '" & doc_type & "' and DepartID = '" & Deptcode & "'"
                        Conn.Update_Insert_Delete_Data(strValue, SqlConn)

                        strField = "Insert Into response_msg(seq_no, file_name, created_date, doc_no, doc_type, port_code, item_no, msg_code, msg_desc, msg_status, response_no, reference_no, receive_ctrn_no,DepartID)values"
                        strValue = strField & "('" & SeqNo.ToString & "','" & rcvfileName & "',getdate(),'" & DocumentNo & "','" & doc_type & "','" & PortCode & "',null,'','" & strMessage & "','A','" & RefID & "','" & RefNo & "','" & ReceivedControlNumber & "','" & Deptcode & "')"
                        Conn.Update_Insert_Delete_Data(strValue, SqlConn)

                        ' Here each Case runs its own update, so a type without a Case would run
                        ' nothing. The branch condition admits only the six listed types.
                        Select Case MsgType
                            Case "CLSA"
                                strSQL = "Update baplie_bl_edi Set label_status = 'A' Where reference_no = '" & RefNo & "' and container_no = '" & DocumentNo & "'"
                                Conn.Update_Insert_Delete_Data(strSQL, SqlConn)
                            Case "CLSA_BKK"
                                strSQL = "Update baplie_bl_edi Set label_status_bkk = 'A' Where reference_no = '" & RefNo & "' and container_no = '" & DocumentNo & "'"
                                Conn.Update_Insert_Delete_Data(strSQL, SqlConn)
                            Case "CLSA_LCB"
                                strSQL = "Update baplie_bl_edi Set label_status_lcb = 'A' Where reference_no = '" & RefNo & "' and container_no = '" & DocumentNo & "'"
                                Conn.Update_Insert_Delete_Data(strSQL, SqlConn)
                            Case "CLSA_MD"
                                strSQL = "Update baplie_bl_edi Set label_status_md = 'A' Where reference_no = '" & RefNo & "' and container_no = '" & DocumentNo & "'"
                                Conn.Update_Insert_Delete_Data(strSQL, SqlConn)
                            Case "CLSA_OPS"
                                strSQL = "Update baplie_bl_edi Set label_status_ops = 'A' Where reference_no = '" & RefNo & "' and container_no = '" & DocumentNo & "'"
                                Conn.Update_Insert_Delete_Data(strSQL, SqlConn)
                            Case "CLSA_B2B"
                                strSQL = "Update baplie_bl_edi Set label_status_b2b = 'A' Where reference_no = '" & RefNo & "' and container_no = '" & DocumentNo & "'"
                                Conn.Update_Insert_Delete_Data(strSQL, SqlConn)
                        End Select


                        Conn.CloseConnection(SqlConn)

                    ElseIf MsgType = "CAMA" Or MsgType = "CAMA_BKK" Or MsgType = "CAMA_LCB" Or MsgType = "CAMA_MD" Or MsgType = "CAMA_OPS" Or MsgType = "CAMA_B2B" Then
                        ' CCL messages record an accepted cancellation. They mark cancel_edi, then
                        ' set status 'C' on the record that the cancellation refers to.
                        doc_type = "CCL"
                        If SeqNo = 0 Then
                            SeqNo = gen.getSeqNoString("response_msg  where doc_type = '" & doc_type & "'") + 1
                        Else
                            SeqNo = SeqNo + 1
                        End If

                        SqlConn = Conn.OpenConnection("")
                        strField = "Update response_file Set file_date = getdate(),doc_no = '" & DocumentNo & "'"
                        strValue = strField & ",doc_type = '" & doc_type & "' where reference_no = '" & RefNo & "' and doc_type = '" & doc_type & "' and DepartID = '" & Deptcode & "'"
                        Conn.Update_Insert_Delete_Data(strValue, SqlConn)

                        strField = "Insert Into response_msg(seq_no, file_name, created_date, doc_no, doc_type, port_code, item_no, msg_code, msg_desc, msg_status, response_no, reference_no, receive_ctrn_no,DepartID)values"
                        strValue = strField & "('" & SeqNo.ToString & "','" & rcvfileName & "',getdate(),'" & DocumentNo & "','" & doc_type & "','" & PortCode & "',null,'','" & strMessage & "','A','" & RefID & "','" & RefNo & "','" & ReceivedControlNumber & "','" & Deptcode & "')"
                        Conn.Update_Insert_Delete_Data(strValue, SqlConn)

                        ' str_flag repeats the suffix chosen for status_send. It is reused below
                        ' to pick the matching label_status or flag_accept column of the cancelled
                        ' document.
                        Dim str_flag As String = ""
                        Select Case MsgType
                            Case "CAMA"
                                strSQL = "Update cancel_edi Set status_send = 'A' Where reference_no = '" & RefNo & "' "
                                str_flag = ""
                            Case "CAMA_BKK"
                                strSQL = "Update cancel_edi Set status_send_bkk = 'A' Where reference_no = '" & RefNo & "' "
                                str_flag = "_bkk"
                            Case "CAMA_LCB"
                                strSQL = "Update cancel_edi Set status_send_lcb = 'A' Where reference_no = '" & RefNo & "' "
                                str_flag = "_lcb"
                            Case "CAMA_MD"
                                strSQL = "Update cancel_edi Set status_send_md = 'A' Where reference_no = '" & RefNo & "' "
                                str_flag = "_md"
                            Case "CAMA_OPS"
                                strSQL = "Update cancel_edi Set status_send_ops = 'A' Where reference_no = '" & RefNo & "' "
                                str_flag = "_ops"
                            Case "CAMA_B2B"
                                strSQL = "Update cancel_edi Set status_send_b2b = 'A' Where reference_no = '" & RefNo & "' "
                                str_flag = "_b2b"
                        End Select
                        ' The whole cancellation reference is marked, with no DocumentNumber
                        ' filter.
                        Conn.Update_Insert_Delete_Data(strSQL, SqlConn)

                        Dim strcancel As String
                        Dim doctyp As String
                        Dim refM As String

                        ' The cancel_edi row gives the kind of document being cancelled and that
                        ' document's own reference (reference_m). The status update below targets
                        ' that reference, not the cancellation's.
                        strcancel = "Select * From cancel_edi where reference_no = '" & RefNo & "' "
                        ds = Conn.SelectDataset(strcancel, "SelCancel", SqlConn)
                        dt = ds.Tables("SelCancel")
                        doctyp = ""
                        refM = ""
                        ' If several cancel_edi rows share the reference, the last row's values
                        ' are used. If there are none, both values stay "" and no Case below
                        ' matches.
                        For Each dr In dt.Rows
                            doctyp = dr.Item("document_type").ToString
                            refM = Replace(dr.Item("reference_m").ToString, "'", "''")
                        Next

                        ' Example: a CAMA_MD accept whose cancel_edi row has document_type MMAN
                        ' and reference_m M9, with DocumentNumber B7, sets label_status_md = 'C'
                        ' on the hman_bl_edi row for M9 and bl_no B7. An empty DocumentNumber sets
                        ' 'C' on every row of M9.
                        Select Case doctyp
                            Case "VSED"
                                If DocumentNo = "" Then
                                    ' Both VSED forms are the same statement. The whole vessel
                                    ' detail for the reference is marked, whether or not a
                                    ' DocumentNumber is given.
                                    strSQL = "Update cusrep_det_edi Set flag_accept" & str_flag & " = 'C' Where reference_no = '" & refM & "' "
                                Else
                                    strSQL = "Update cusrep_det_edi Set flag_accept" & str_flag & " = 'C' Where reference_no = '" & refM & "' "
                                End If
                            Case "SAOPER"
                                If DocumentNo = "" Then
                                    strSQL = "Update mman_bl_edi Set label_status" & str_flag & " = 'C' Where reference_no = '" & refM & "' "
                                Else
                                    strSQL = "Update mman_bl_edi Set label_status" & str_flag & " = 'C' Where reference_no = '" & refM & "' and  container_opt_tax_id = '" & DocumentNo & "'"
                                End If
                            Case "MMAN"
                                If DocumentNo = "" Then
                                    strSQL = "Update hman_bl_edi Set label_status" & str_flag & " = 'C' Where reference_no = '" & refM & "' "
                                Else
                                    strSQL = "Update hman_bl_edi Set label_status" & str_flag & " = 'C' Where reference_no = '" & refM & "' and bl_no = '" & DocumentNo & "'"
                                End If
                            Case "CLIS"
                                If DocumentNo = "" Then
                                    strSQL = "Update baplie_bl_edi Set label_status" & str_flag & " = 'C' Where reference_no = '" & refM & "' "
                                Else
                                    strSQL = "Update baplie_bl_edi Set label_status" & str_flag & " = 'C' Where reference_no = '" & refM & "' and container_no = '" & DocumentNo & "' "
                                End If
                            ' TSHP and TGDS use the referenceno column and a label_status column
                            ' without the office suffix. An update is built only when
                            ' DocumentNumber is empty.
                            Case "TSHP"
                                If DocumentNo = "" Then
                                    strSQL = "Update tship_bl_edi Set label_status = 'C' Where referenceno = '" & refM & "' "
                                End If
                            Case "TGDS"
                                If DocumentNo = "" Then
                                    strSQL = "Update tgds_bl_edi Set label_status = 'C' Where referenceno = '" & refM & "' "
                                End If
                        End Select
                        ' When no Case assigned strSQL (unknown document type, or TSHP/TGDS with a
                        ' DocumentNumber), strSQL still holds the cancel_edi status_send update
                        ' built above. That statement therefore runs a second time.
                        Conn.Update_Insert_Delete_Data(strSQL, SqlConn)

                        Conn.CloseConnection(SqlConn)
                    End If
                Next
            End If

        Catch ex As Exception
            ' Any exception stops processing of the remaining messages. Statements already
            ' executed are not rolled back, because each one runs on its own. The exception is
            ' passed on, so the caller keeps the file for the next scan.
            Conn.CloseConnection(SqlConn)
            Throw
        End Try
    End Sub

#End Region

End Class
