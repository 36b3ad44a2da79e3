Partial Public Class SendReceive
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Records a rejection reply for a manifest message. The DocumentControl table's first row
    ''' supplies the reference, message type and registration ID, and each ManifestReject row
    ''' supplies one error. The message-type prefix (VSER, SAOR, MMAR, CLSR or CAMR) picks one of
    ''' five document families. Each family has its own file type code, its own status table and its
    ''' own status column. Every SQL statement is built by string concatenation, so each value taken
    ''' from the XML has its single quotes doubled before it is embedded.
    ''' </summary>
    Private Sub SetDataFromXMLReject(ByVal ds As DataSet, ByVal rcvfileName As String)
        Try
            Dim dtHeader, dtDetail As New DataTable
            Dim referenceNo, PortCode, DocumentNo, ItemNo, ErrorCode, msgDesc, RegID, msgType As String
            Dim strQuery, itemNumber, deptID, finalQuery, fileType, strInsert, usedB2B As String
            dtHeader = ds.Tables("DocumentControl")
            dtDetail = ds.Tables("ManifestReject")
            ' Nothing is written unless both tables have at least one row. And evaluates both
            ' counts, so a missing table (Nothing from the name lookup) throws here. The outer
            ' Catch then closes the connection and rethrows.
            If dtHeader.Rows.Count > 0 And dtDetail.Rows.Count > 0 Then
                ' Only the first DocumentControl row is read. Any further header rows are ignored.
                referenceNo = Replace(dtHeader.Rows(0)("ReferenceNumber").ToString, "'", "''")
                ' msgType is compared raw, without trimming or case folding. A value such as
                ' "vser" or "VSER " matches no branch below, so no rows would be written at all.
                msgType = dtHeader.Rows(0)("MessageType").ToString
                RegID = Replace(dtHeader.Rows(0)("RegistrationID").ToString, "'", "''")
                ' The file name is escaped once here and reused unchanged in every later INSERT
                ' and UPDATE. Escaping it again below would double the quotes twice.
                rcvfileName = Replace(rcvfileName, "'", "''")
                Dim selSql As String

                '------------- Start Get Department ID -------------
                SqlConn = Conn.OpenConnection("")

                ' deptID defaults to an empty string. It is part of every response_file key below,
                ' so an unmatched registration ID still files the reply, under DepartID ''.
                deptID = ""
                ' Only the five _B2B variants get the fixed department "B2B". Every other type,
                ' including the _OPS ones, is resolved through the department table.
                If msgType = "VSER_B2B" OrElse msgType = "SAOR_B2B" OrElse msgType = "CLSR_B2B" OrElse msgType = "MMAR_B2B" OrElse msgType = "CAMR_B2B" Then
                    deptID = "B2B"
                Else
                    ' The registration ID from the header is matched against
                    ' department.ConversionID to find the department.
                    selSql = "Select * From department where ConversionID = '" & RegID & "' "
                    ' The ds parameter is overwritten with the lookup result. This only works
                    ' because dtHeader and dtDetail were taken from the original DataSet earlier.
                    ' Moving those two assignments below this point would read from the wrong
                    ' DataSet.
                    ds = Conn.SelectDataset(selSql, "SelDepart", SqlConn)
                    dt = ds.Tables("SelDepart")
                    ' If several departments share the ConversionID, each iteration overwrites
                    ' deptID, so the last row returned wins. If none match, deptID stays "".
                    For Each dr In dt.Rows
                        deptID = Replace(dr.Item("DepartID").ToString, "'", "''")
                    Next
                End If
                ' The lookup connection is closed before a new one is opened for the header-level
                ' writes.
                Conn.CloseConnection(SqlConn)

                '--------------- End Get Department ID ---------------

                SqlConn = Conn.OpenConnection("")

                ' The first phase ensures exactly one response_file row exists per reference,
                ' department and file type. It deletes any existing row and inserts a fresh one
                ' before the per-error loop updates it.
                strQuery = ""
                ' These header-phase lists cover the plain, _BKK, _LCB, _MD and _B2B variants but
                ' not _OPS. For an _OPS message, no response_file row is deleted or inserted here.
                ' The later UPDATE then only changes a row that already exists.
                If msgType = "VSER" OrElse msgType = "VSER_BKK" OrElse msgType = "VSER_LCB" OrElse msgType = "VSER_MD" OrElse msgType = "VSER_B2B" Then
                    fileType = "VSL"
                    ' A failure in the delete or insert is swallowed. The detail loop still runs,
                    ' and its response_file UPDATE then matches whatever row is present.
                    Try
                        ' The delete runs before the insert so that repeated rejections for the
                        ' same reference replace the row rather than adding duplicates.
                        finalQuery = "Delete from response_file Where reference_no = '" & referenceNo & "' and DepartID = '" & deptID & "' and doc_type = '" & fileType & "'"
                        Conn.Update_Insert_Delete_Data(finalQuery, SqlConn)
                        strQuery = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        ' The new row starts with seq_no 1, status 'N' and an empty doc_no. doc_no
                        ' is filled in per error row in the loop below.
                        strQuery = strQuery & "(1,'" & rcvfileName & "',getdate(),'N','','" & fileType & "','" & referenceNo & "','" & deptID & "')"
                        Conn.Update_Insert_Delete_Data(strQuery, SqlConn)
                    Catch ex As Exception
                    End Try
                ElseIf msgType = "SAOR" OrElse msgType = "SAOR_BKK" OrElse msgType = "SAOR_LCB" OrElse msgType = "SAOR_MD" OrElse msgType = "SAOR_B2B" Then
                    ' The SAOR family uses file type CTL. The steps are the same as for VSL; only
                    ' the doc_type value differs.
                    fileType = "CTL"
                    Try
                        finalQuery = "Delete from response_file Where reference_no = '" & referenceNo & "' and DepartID = '" & deptID & "' and doc_type = '" & fileType & "'"
                        Conn.Update_Insert_Delete_Data(finalQuery, SqlConn)
                        strQuery = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        strQuery = strQuery & "(1,'" & rcvfileName & "',getdate(),'N','','" & fileType & "','" & referenceNo & "','" & deptID & "')"
                        Conn.Update_Insert_Delete_Data(strQuery, SqlConn)
                    Catch ex As Exception
                    End Try
                ElseIf msgType = "MMAR" OrElse msgType = "MMAR_BKK" OrElse msgType = "MMAR_LCB" OrElse msgType = "MMAR_MD" OrElse msgType = "MMAR_B2B" Then
                    ' The MMAR family uses file type MBL, with the same delete-then-insert steps.
                    fileType = "MBL"
                    Try
                        finalQuery = "Delete from response_file Where reference_no = '" & referenceNo & "' and DepartID = '" & deptID & "' and doc_type = '" & fileType & "'"
                        Conn.Update_Insert_Delete_Data(finalQuery, SqlConn)
                        strQuery = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        strQuery = strQuery & "(1,'" & rcvfileName & "',getdate(),'N','','" & fileType & "','" & referenceNo & "','" & deptID & "')"
                        Conn.Update_Insert_Delete_Data(strQuery, SqlConn)
                    Catch ex As Exception
                    End Try
                ElseIf msgType = "CLSR" OrElse msgType = "CLSR_BKK" OrElse msgType = "CLSR_LCB" OrElse msgType = "CLSR_MD" OrElse msgType = "CLSR_B2B" Then
                    ' The CLSR family uses file type CLS, with the same delete-then-insert steps.
                    fileType = "CLS"
                    Try
                        finalQuery = "Delete from response_file Where reference_no = '" & referenceNo & "' and DepartID = '" & deptID & "' and doc_type = '" & fileType & "'"
                        Conn.Update_Insert_Delete_Data(finalQuery, SqlConn)
                        strQuery = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        strQuery = strQuery & "(1,'" & rcvfileName & "',getdate(),'N','','" & fileType & "','" & referenceNo & "','" & deptID & "')"
                        Conn.Update_Insert_Delete_Data(strQuery, SqlConn)
                    Catch ex As Exception
                    End Try
                ElseIf msgType = "CAMR" OrElse msgType = "CAMR_BKK" OrElse msgType = "CAMR_LCB" OrElse msgType = "CAMR_MD" OrElse msgType = "CAMR_B2B" Then
                    ' The CAMR family uses file type CCL, with the same delete-then-insert steps.
                    fileType = "CCL"
                    Try
                        finalQuery = "Delete from response_file Where reference_no = '" & referenceNo & "' and DepartID = '" & deptID & "' and doc_type = '" & fileType & "'"
                        Conn.Update_Insert_Delete_Data(finalQuery, SqlConn)
                        strQuery = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        strQuery = strQuery & "(1,'" & rcvfileName & "',getdate(),'N','','" & fileType & "','" & referenceNo & "','" & deptID & "')"
                        Conn.Update_Insert_Delete_Data(strQuery, SqlConn)
                    Catch ex As Exception
                    End Try
                End If

                ' The connection is closed after the header phase. Each error row opens and closes
                ' its own connection in the loop.
                Conn.CloseConnection(SqlConn)

                ' seq_Br is recomputed for every error row. Each inserted response_msg row
                ' therefore takes a fresh number from the existing rows of its doc_type.
                Dim seq_Br As Integer = 0
                For Each drDetail As Object In dtDetail.Rows
                    ' ReceivedControlNumber is stored as receive_ctrn_no. ItemNumber is kept
                    ' separately as item_no.
                    itemNumber = Replace(drDetail("ReceivedControlNumber").ToString, "'", "''")
                    PortCode = Replace(drDetail("PortCode").ToString, "'", "''")
                    DocumentNo = Replace(drDetail("DocumentNumber").ToString, "'", "''")
                    ItemNo = Replace(drDetail("ItemNumber").ToString, "'", "''")
                    ErrorCode = Replace(drDetail("ErrorCode").ToString, "'", "''")
                    ' The message text is escaped in two steps, but the result is the same as for
                    ' the other fields: quotes are doubled.
                    msgDesc = drDetail("Message").ToString
                    msgDesc = Replace(msgDesc, "'", "''")

                    strInsert = ""
                    finalQuery = ""

                    ' This connection is opened and then closed again in each branch before the
                    ' sequence number is fetched. The connection actually used for the writes is
                    ' reopened afterwards.
                    SqlConn = Conn.OpenConnection("")

                    ' Unlike the header phase, the detail lists include the _OPS variants.
                    If msgType = "VSER" OrElse msgType = "VSER_BKK" OrElse msgType = "VSER_LCB" OrElse msgType = "VSER_MD" OrElse msgType = "VSER_OPS" OrElse msgType = "VSER_B2B" Then
                        fileType = "VSL"
                        Conn.CloseConnection(SqlConn)
                        ' The sequence is requested with a table name followed by a where clause,
                        ' for example "response_msg  where doc_type = 'VSL'". The result plus one
                        ' becomes this row's seq_no, so a result of 41 gives 42. It is called
                        ' while SqlConn is closed.
                        seq_Br = gen.getSeqNoString("response_msg  where doc_type = '" & fileType & "'") + 1

                        SqlConn = Conn.OpenConnection("")
                        Try
                            ' Each error row overwrites file_name, file_date and doc_no on the
                            ' shared response_file row. With several error rows, the DocumentNo of
                            ' the last row processed is what remains.
                            strQuery = "Update response_file Set file_name = '" & rcvfileName & "',file_date = getdate(),doc_no = '" & DocumentNo & "'"
                            strQuery = strQuery & ",doc_type = '" & fileType & "' where reference_no = '" & referenceNo & "' and DepartID = '" & deptID & "' and doc_type = '" & fileType & "'"
                            Conn.Update_Insert_Delete_Data(strQuery, SqlConn)
                        Catch ex As Exception
                        End Try

                        ' msg_status is always 'R' here, and the registration ID is stored as
                        ' response_no. This insert is not inside a Try. A failure goes to the
                        ' outer Catch and stops the remaining rows, while rows already written
                        ' stay in the database.
                        strInsert = "Insert response_msg(seq_no, file_name, created_date, doc_no, doc_type, port_code, item_no, msg_code, msg_desc, msg_status, response_no, reference_no, receive_ctrn_no,DepartID)values"
                        strInsert = strInsert & "('" & seq_Br.ToString & "','" & rcvfileName & "',getdate(),'" & DocumentNo & "','" & fileType & "','" & PortCode & "','" & ItemNo & "','" & ErrorCode & "','" & msgDesc & "','R','" & RegID & "','" & referenceNo & "','" & itemNumber & "','" & deptID & "')"
                        Conn.Update_Insert_Delete_Data(strInsert, SqlConn)

                        ' The suffix picks which status column variant to update. For example,
                        ' VSER_LCB gives flag_accept_lcb, and plain VSER gives flag_accept.
                        usedB2B = ""
                        Select Case msgType
                            Case "VSER"
                                usedB2B = ""
                            Case "VSER_BKK"
                                usedB2B = "_bkk"
                            Case "VSER_LCB"
                                usedB2B = "_lcb"
                            Case "VSER_MD"
                                usedB2B = "_md"
                            Case "VSER_OPS"
                                usedB2B = "_ops"
                            Case "VSER_B2B"
                                usedB2B = "_b2b"
                        End Select

                        ' A port code of "0" or empty marks every cusrep_det_edi row of the
                        ' reference. Any other port restricts the update to that
                        ' port_of_discharge. In both cases, only rows whose flag is currently 'S'
                        ' or 'E' are set to 'E'.
                        If PortCode = "0" OrElse PortCode = "" Then
                            finalQuery = "Update cusrep_det_edi Set flag_accept" & usedB2B & " = 'E' Where reference_no = '" & referenceNo & "' and flag_accept" & usedB2B & " in ('S','E')"
                        Else
                            finalQuery = "Update cusrep_det_edi Set flag_accept" & usedB2B & " = 'E' Where reference_no = '" & referenceNo & "' and port_of_discharge = '" & PortCode & "' and flag_accept" & usedB2B & " in ('S','E')"
                        End If
                        Conn.Update_Insert_Delete_Data(finalQuery, SqlConn)

                        Conn.CloseConnection(SqlConn)

                    ElseIf msgType = "SAOR" OrElse msgType = "SAOR_BKK" OrElse msgType = "SAOR_LCB" OrElse msgType = "SAOR_MD" OrElse msgType = "SAOR_OPS" OrElse msgType = "SAOR_B2B" Then
                        ' The SAOR branch follows the same order: close, fetch the sequence
                        ' number, reopen, update response_file, insert response_msg, then mark the
                        ' source rows.
                        fileType = "CTL"
                        Conn.CloseConnection(SqlConn)
                        seq_Br = gen.getSeqNoString("response_msg  where doc_type = '" & fileType & "'") + 1

                        SqlConn = Conn.OpenConnection("")
                        Try
                            ' This UPDATE also sets DepartID, but only to the same value already
                            ' required by its WHERE clause, so the key is unchanged.
                            strQuery = "Update response_file Set file_name = '" & rcvfileName & "',file_date = getdate(),doc_no = '" & DocumentNo & "',DepartID = '" & deptID & "'"
                            strQuery = strQuery & ",doc_type = '" & fileType & "' where reference_no = '" & referenceNo & "' and DepartID = '" & deptID & "' and doc_type = '" & fileType & "'"
                            Conn.Update_Insert_Delete_Data(strQuery, SqlConn)
                        Catch ex As Exception
                        End Try

                        strInsert = "Insert response_msg(seq_no, file_name, created_date, doc_no, doc_type, port_code, item_no, msg_code, msg_desc, msg_status, response_no, reference_no, receive_ctrn_no,DepartID)values"
                        strInsert = strInsert & "('" & seq_Br.ToString & "','" & rcvfileName & "',getdate(),'" & DocumentNo & "','" & fileType & "','" & PortCode & "','" & ItemNo & "','" & ErrorCode & "','" & msgDesc & "','R','" & RegID & "','" & referenceNo & "','" & itemNumber & "','" & deptID & "')"
                        Conn.Update_Insert_Delete_Data(strInsert, SqlConn)

                        ' The suffix is built from the SAOR variants exactly as for VSER, but it
                        ' is applied to label_status in mman_bl_edi.
                        usedB2B = ""
                        Select Case msgType
                            Case "SAOR"
                                usedB2B = ""
                            Case "SAOR_BKK"
                                usedB2B = "_bkk"
                            Case "SAOR_LCB"
                                usedB2B = "_lcb"
                            Case "SAOR_MD"
                                usedB2B = "_md"
                            Case "SAOR_OPS"
                                usedB2B = "_ops"
                            Case "SAOR_B2B"
                                usedB2B = "_b2b"
                        End Select

                        ' The empty check uses the trimmed number, but the untrimmed DocumentNo is
                        ' what gets embedded in the else branch.
                        If Trim(DocumentNo) = "" Then
                            ' With no document number, every mman_bl_edi row of the reference is
                            ' set to 'E', whatever its current label status.
                            finalQuery = "Update mman_bl_edi Set label_status" & usedB2B & " = 'E' Where reference_no = '" & referenceNo & "' "
                        Else
                            ' With a document number, only rows whose container_opt_tax_id equals
                            ' it and whose status is 'S' or 'E' are marked.
                            finalQuery = "Update mman_bl_edi Set label_status" & usedB2B & " = 'E' Where reference_no = '" & referenceNo & "' and container_opt_tax_id = '" & DocumentNo & "' and label_status" & usedB2B & " in ('S','E')"
                        End If

                        Conn.Update_Insert_Delete_Data(finalQuery, SqlConn)

                        Conn.CloseConnection(SqlConn)

                    ElseIf msgType = "MMAR" OrElse msgType = "MMAR_BKK" OrElse msgType = "MMAR_LCB" OrElse msgType = "MMAR_MD" OrElse msgType = "MMAR_OPS" OrElse msgType = "MMAR_B2B" Then
                        ' The MMAR branch writes the same response tables under file type MBL,
                        ' then marks hman_bl_edi.
                        fileType = "MBL"
                        Conn.CloseConnection(SqlConn)
                        seq_Br = gen.getSeqNoString("response_msg  where doc_type = '" & fileType & "'") + 1

                        SqlConn = Conn.OpenConnection("")
                        Try
                            strQuery = "Update response_file Set file_name = '" & rcvfileName & "',file_date = getdate(),doc_no = '" & DocumentNo & "'"
                            strQuery = strQuery & ",doc_type = '" & fileType & "' where reference_no = '" & referenceNo & "' and DepartID = '" & deptID & "' and doc_type = '" & fileType & "'"
                            Conn.Update_Insert_Delete_Data(strQuery, SqlConn)
                        Catch ex As Exception
                        End Try

                        strInsert = "Insert response_msg(seq_no, file_name, created_date, doc_no, doc_type, port_code, item_no, msg_code, msg_desc, msg_status, response_no, reference_no, receive_ctrn_no,DepartID)values"
                        strInsert = strInsert & "('" & seq_Br.ToString & "','" & rcvfileName & "',getdate(),'" & DocumentNo & "','" & fileType & "','" & PortCode & "','" & ItemNo & "','" & ErrorCode & "','" & msgDesc & "','R','" & RegID & "','" & referenceNo & "','" & itemNumber & "','" & deptID & "')"
                        Conn.Update_Insert_Delete_Data(strInsert, SqlConn)

                        usedB2B = ""
                        Select Case msgType
                            Case "MMAR"
                                usedB2B = ""
                            Case "MMAR_BKK"
                                usedB2B = "_bkk"
                            Case "MMAR_LCB"
                                usedB2B = "_lcb"
                            Case "MMAR_MD"
                                usedB2B = "_md"
                            Case "MMAR_OPS"
                                usedB2B = "_ops"
                            Case "MMAR_B2B"
                                usedB2B = "_b2b"
                        End Select

                        ' An empty document number marks the whole reference in hman_bl_edi
                        ' without a status filter.
                        If Trim(DocumentNo) = "" Then
                            finalQuery = "Update hman_bl_edi Set label_status" & usedB2B & " = 'E' Where reference_no = '" & referenceNo & "'"
                        Else
                            ' Otherwise the document number is matched against bl_no, and only 'S'
                            ' or 'E' rows are changed.
                            finalQuery = "Update hman_bl_edi Set label_status" & usedB2B & " = 'E' Where reference_no = '" & referenceNo & "' and bl_no = '" & DocumentNo & "' and label_status" & usedB2B & " in ('S','E')"
                        End If

                        Conn.Update_Insert_Delete_Data(finalQuery, SqlConn)

                        Conn.CloseConnection(SqlConn)

                    ElseIf msgType = "CLSR" OrElse msgType = "CLSR_BKK" OrElse msgType = "CLSR_LCB" OrElse msgType = "CLSR_MD" OrElse msgType = "CLSR_OPS" OrElse msgType = "CLSR_B2B" Then
                        ' The CLSR branch uses file type CLS, and its rejections mark
                        ' baplie_bl_edi.
                        fileType = "CLS"
                        Conn.CloseConnection(SqlConn)
                        seq_Br = gen.getSeqNoString("response_msg  where doc_type = '" & fileType & "'") + 1

                        SqlConn = Conn.OpenConnection("")
                        Try
                            strQuery = "Update response_file Set file_name = '" & rcvfileName & "',file_date = getdate(),doc_no = '" & DocumentNo & "'"
                            strQuery = strQuery & ",doc_type = '" & fileType & "' where reference_no = '" & referenceNo & "' and DepartID = '" & deptID & "' and doc_type = '" & fileType & "'"
                            Conn.Update_Insert_Delete_Data(strQuery, SqlConn)
                        Catch ex As Exception
                        End Try

                        strInsert = "Insert response_msg(seq_no, file_name, created_date, doc_no, doc_type, port_code, item_no, msg_code, msg_desc, msg_status, response_no, reference_no, receive_ctrn_no,DepartID)values"
                        strInsert = strInsert & "('" & seq_Br.ToString & "','" & rcvfileName & "',getdate(),'" & DocumentNo & "','" & fileType & "','" & PortCode & "','" & ItemNo & "','" & ErrorCode & "','" & msgDesc & "','R','" & RegID & "','" & referenceNo & "','" & itemNumber & "','" & deptID & "')"
                        Conn.Update_Insert_Delete_Data(strInsert, SqlConn)

                        usedB2B = ""
                        Select Case msgType
                            Case "CLSR"
                                usedB2B = ""
                            Case "CLSR_BKK"
                                usedB2B = "_bkk"
                            Case "CLSR_LCB"
                                usedB2B = "_lcb"
                            Case "CLSR_MD"
                                usedB2B = "_md"
                            Case "CLSR_OPS"
                                usedB2B = "_ops"
                            Case "CLSR_B2B"
                                usedB2B = "_b2b"
                        End Select

                        ' As in the other label_status branches, an empty number affects every row
                        ' of the reference regardless of status.
                        If Trim(DocumentNo) = "" Then
                            finalQuery = "Update baplie_bl_edi Set label_status" & usedB2B & " = 'E' Where reference_no = '" & referenceNo & "'"
                        Else
                            ' For CLSR, the document number is matched against container_no.
                            finalQuery = "Update baplie_bl_edi Set label_status" & usedB2B & " = 'E' Where reference_no = '" & referenceNo & "' and container_no = '" & DocumentNo & "' and label_status" & usedB2B & " in ('S','E')"
                        End If

                        Conn.Update_Insert_Delete_Data(finalQuery, SqlConn)

                        Conn.CloseConnection(SqlConn)

                    ElseIf msgType = "CAMR" OrElse msgType = "CAMR_BKK" OrElse msgType = "CAMR_LCB" OrElse msgType = "CAMR_MD" OrElse msgType = "CAMR_OPS" OrElse msgType = "CAMR_B2B" Then
                        ' The CAMR branch uses file type CCL. It updates cancel_edi instead of a
                        ' label table.
                        fileType = "CCL"
                        Conn.CloseConnection(SqlConn)
                        seq_Br = gen.getSeqNoString("response_msg  where doc_type = '" & fileType & "'") + 1

                        SqlConn = Conn.OpenConnection("")
                        Try
                            strQuery = "Update response_file Set file_name = '" & rcvfileName & "',file_date = getdate(),doc_no = '" & DocumentNo & "'"
                            strQuery = strQuery & ",doc_type = '" & fileType & "' where reference_no = '" & referenceNo & "' and DepartID = '" & deptID & "' and doc_type = '" & fileType & "'"
                            Conn.Update_Insert_Delete_Data(strQuery, SqlConn)
                        Catch ex As Exception
                        End Try

                        strInsert = "Insert response_msg(seq_no, file_name, created_date, doc_no, doc_type, port_code, item_no, msg_code, msg_desc, msg_status, response_no, reference_no, receive_ctrn_no,DepartID)values"
                        strInsert = strInsert & "('" & seq_Br.ToString & "','" & rcvfileName & "',getdate(),'" & DocumentNo & "','" & fileType & "','" & PortCode & "','" & ItemNo & "','" & ErrorCode & "','" & msgDesc & "','R','" & RegID & "','" & referenceNo & "','" & itemNumber & "','" & deptID & "')"
                        Conn.Update_Insert_Delete_Data(strInsert, SqlConn)

                        usedB2B = ""
                        Select Case msgType
                            Case "CAMR"
                                usedB2B = ""
                            Case "CAMR_BKK"
                                usedB2B = "_bkk"
                            Case "CAMR_LCB"
                                usedB2B = "_lcb"
                            Case "CAMR_MD"
                                usedB2B = "_md"
                            Case "CAMR_OPS"
                                usedB2B = "_ops"
                            Case "CAMR_B2B"
                                usedB2B = "_b2b"
                        End Select

                        ' The status_send column variant is set to 'E' for the whole reference.
                        ' Neither DocumentNo nor the current status limits which cancel_edi rows
                        ' change.
                        finalQuery = "Update cancel_edi Set status_send" & usedB2B & " = 'E' Where reference_no = '" & referenceNo & "' "

                        Conn.Update_Insert_Delete_Data(finalQuery, SqlConn)

                        Conn.CloseConnection(SqlConn)
                    End If
                Next
            End If
        Catch ex As Exception
            ' The connection is closed before the exception is passed on. Throw without an
            ' argument rethrows the original exception with its stack trace. Writes made before
            ' the failure are not undone.
            Conn.CloseConnection(SqlConn)
            Throw
        End Try
    End Sub

End Class
