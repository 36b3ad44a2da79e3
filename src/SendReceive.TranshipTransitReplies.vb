Partial Public Class SendReceive
    Inherits System.Windows.Forms.Form

#Region " Set Data From Tranship "

    ''' <summary>
    ''' Writes the reply for an accepted tranship message into the response tables. It reads the
    ''' first DocumentControl row and every TranshipmentTransitEntryAccept row. It runs only for
    ''' message type TSMA: it rebuilds the response_file header, then for each declaration row it
    ''' logs an 'A' detail in response_msg and marks the tship records as accepted. For any other
    ''' message type nothing is written.
    ''' </summary>
    Private Sub SetDataFromXMLTranshipAccept(ByVal ds As DataSet, ByVal rcvfileName As String)

        Try
            Dim dt_DocControl As New DataTable
            Dim dt_TranshipmentDeclarations As New DataTable
            Dim swhere, sqlstr, reference_no, doc_type, msg_receive_date, dec_no, reason_reject As String
            Dim receive_ctrn_no, port_cd, bl_no, doc_date, agent_cd, msg_type As String
            Dim seq_no As Integer
            Dim sql, msg_desc, dec_date, sqlstr_detail, item_no, msg_status As String
            Dim status, sql_msg, sql_detail As String
            Dim DeptID, sql_err As String


            ' DataTableCollection returns Nothing for a missing table name, so a reply without
            ' either table fails on .Rows below. The outer Catch handles that failure.
            dt_DocControl = ds.Tables("DocumentControl")
            dt_TranshipmentDeclarations = ds.Tables("TranshipmentTransitEntryAccept")

            ' VB's And does not short-circuit, so both counts are always read. Both tables must
            ' have rows. Only row 0 of DocumentControl is used, so any further control rows are
            ' ignored.
            If dt_DocControl.Rows.Count > 0 And dt_TranshipmentDeclarations.Rows.Count > 0 Then

                ' Every value spliced into a SQL string literal has its single quotes doubled,
                ' e.g. O'Brien becomes O''Brien. msg_type is left as it is because it is only
                ' compared with fixed literals.
                rcvfileName = Replace(rcvfileName, "'", "''")
                reference_no = Replace(dt_DocControl.Rows(0)("ReferenceNumber").ToString, "'", "''")
                msg_type = dt_DocControl.Rows(0)("MessageType").ToString
                receive_ctrn_no = Replace(dt_DocControl.Rows(0)("RegistrationID").ToString, "'", "''")

                sql_msg = ""
                DeptID = ""
                ' The accept path always files under department TCD. The reject path sets it only
                ' for recognised message types.
                DeptID = "TCD"

                ' SqlConn and Conn are members of the form shared by every method here. This
                ' connection serves only the header step and is closed at the end of that step,
                ' whether or not the type matched.
                SqlConn = Conn.OpenConnection("")
                If msg_type = "TSMA" Then 'Receive Tranship Acceptance Accept 
                    doc_type = "TSH"
                    Try
                        ' Deleting any header for the same reference, department and doc type
                        ' before inserting means a re-received reply replaces the header instead
                        ' of adding another. The new header starts with seq_no 1, file_status 'N'
                        ' and an empty doc_no, which the loop fills in.
                        sql = "Delete from response_file Where reference_no = '" & reference_no & "' and DepartID = '" & DeptID & "' and doc_type = '" & doc_type & "'"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)

                        sql_msg = "Insert Into response_file(" &
                                "seq_no, file_name, file_date, file_status, doc_no, doc_type," &
                                "reference_no,DepartID" &
                                ")" &
                                "values" &
                                "(" &
                                "1,'" & rcvfileName & "',getdate(),'N','','" & doc_type & "','" & reference_no & "','" & DeptID & "'" &
                                ")"
                        Conn.Update_Insert_Delete_Data(sql_msg, SqlConn)
                    Catch ex As Exception
                        ' Rethrows unchanged; the outer Catch closes the connection.
                        Throw
                    End Try

                End If
                Conn.CloseConnection(SqlConn)

                ' itmno is the seq_no for response_msg rows. It is fetched once for the first row
                ' and then counted up locally. For example, if getSeqNoString returns 41, three
                ' rows get 42, 43 and 44.
                Dim itmno As Integer = 0
                ' Rows are enumerated as Object, so objData("...") is a late-bound call to the
                ' DataRow's default indexer.
                For Each objData As Object In dt_TranshipmentDeclarations.Rows

                    dec_no = Replace(objData("DeclarationNumber").ToString, "'", "''")
                    port_cd = Replace(objData("DischargePort").ToString, "'", "''")

                    ' The house bill of lading becomes doc_no in both the header and the detail
                    ' row.
                    bl_no = Replace(objData("HouseBillofLading").ToString, "'", "''")
                    msg_desc = objData("Message").ToString
                    msg_desc = Replace(msg_desc, "'", "''")

                    sql_detail = ""
                    sql_err = ""

                    If msg_type = "TSMA" Then 'Receive Tranship Acceptance Accept 

                        doc_type = "TSH"

                        If itmno = 0 Then
                            ' The argument is a table name followed by a where clause, so the
                            ' count is kept separately for each doc type.
                            itmno = gen.getSeqNoString("response_msg " & " where  doc_type = '" & doc_type & "'") + 1
                        Else
                            itmno = itmno + 1
                        End If

                        SqlConn = Conn.OpenConnection("")
                        ' The header is rewritten for every row, so after the loop doc_no holds
                        ' the last row's bill number and file_date holds the time of the last row.
                        sql_msg = "Update response_file Set file_date = getdate()," & _
                                       "doc_no = '" & bl_no & "'"
                        sql_msg &= ",doc_type = '" & doc_type & "'" & _
                                       " where reference_no = '" & reference_no & "' and doc_type = '" & doc_type & "'"
                        Conn.Update_Insert_Delete_Data(sql_msg, SqlConn)


                        ' Values are matched to columns by position. As a result, RegistrationID
                        ' goes into response_no, reference_no into reference_no, and the
                        ' declaration number into receive_ctrn_no. item_no is null, msg_code is
                        ' empty and msg_status is 'A'.
                        sql_detail = "Insert Into response_msg(" &
                                "seq_no, file_name, created_date, doc_no, doc_type, port_code, item_no, msg_code, msg_desc, msg_status, " &
                                "response_no, reference_no, receive_ctrn_no,DepartID" &
                                ")" &
                                "values" &
                                "(" &
                                "'" & itmno.ToString & "','" & rcvfileName & "',getdate(),'" & bl_no & "','" & doc_type & "','" & port_cd & "',null,'','" & msg_desc & "','A','" & receive_ctrn_no & "','" & reference_no & "','" & dec_no & "','" & DeptID & "'" &
                                ")"
                        Conn.Update_Insert_Delete_Data(sql_detail, SqlConn)

                        ' Every tship_bl_edi row of the reference is marked 'A', not only the row
                        ' matching this declaration. The statement repeats for each row with the
                        ' same effect.
                        sql_err = "Update tship_bl_edi Set label_status = 'A' Where ReferenceNo = '" & reference_no & "'"
                        Conn.Update_Insert_Delete_Data(sql_err, SqlConn)

                        If msg_type = "TSMA" Then 'Receive Tranship Acceptance Accept 
                            ' With several rows, tship_edi ends up holding the last row's
                            ' declaration number.
                            sql_err = "Update tship_edi Set tship_dec_no = '" & dec_no & "' Where ReferenceNo = '" & reference_no & "'"
                            Conn.Update_Insert_Delete_Data(sql_err, SqlConn)
                        End If
                        ' A connection is opened and closed once per row.
                        Conn.CloseConnection(SqlConn)

                    End If


                Next


            End If

        Catch ex As Exception

            ' Closes the shared connection before rethrowing. A bare Throw keeps the original
            ' stack trace for the caller.
            Conn.CloseConnection(SqlConn)
            Throw

        End Try
    End Sub

    ''' <summary>
    ''' Writes the reply for a rejected tranship message from the TranshipmentTransitEntryReject
    ''' table. Message types TSMR and TSME are handled alike: the header is rebuilt under department
    ''' TCD, then each error row updates the header, adds an 'R' detail carrying its item number and
    ''' error code, and flags matching tship_bl_edi rows as 'E'. Any other type opens and closes
    ''' connections but writes nothing.
    ''' </summary>
    Private Sub SetDataFromXMLTranshipReject(ByVal ds As DataSet, ByVal rcvfileName As String)

        Try
            Dim dt_DocControl As New DataTable
            Dim dt_TranshipmentReject As New DataTable
            Dim swhere, sqlstr, reference_no, doc_type, msg_receive_date, dec_no, reason_reject, bl_no, doc_date, agent_cd, msg_type, receive_ctrn_no As String
            Dim seq_no As Integer
            Dim sql, msg_desc, dec_date, sqlstr_detail, item_no, msg_code, msg_status, port_cd As String
            Dim status, sql_msg, sql_detail As String
            Dim DeptID, sql_err As String

            dt_DocControl = ds.Tables("DocumentControl")
            dt_TranshipmentReject = ds.Tables("TranshipmentTransitEntryReject")

            If dt_DocControl.Rows.Count > 0 And dt_TranshipmentReject.Rows.Count > 0 Then


                rcvfileName = Replace(rcvfileName, "'", "''")
                reference_no = Replace(dt_DocControl.Rows(0)("ReferenceNumber").ToString, "'", "''")
                msg_type = dt_DocControl.Rows(0)("MessageType").ToString
                receive_ctrn_no = Replace(dt_DocControl.Rows(0)("RegistrationID").ToString, "'", "''")

                ' A connection is opened here and closed a few lines later with no statement run
                ' on it. The header step then reopens it.
                SqlConn = Conn.OpenConnection("")

                DeptID = ""
                If msg_type = "TSMR" Or msg_type = "TSME" Then
                    DeptID = "TCD"
                End If

                Conn.CloseConnection(SqlConn)
                SqlConn = Conn.OpenConnection("")
                'clear re-transmit flag
                sql_msg = ""
                If msg_type = "TSMR" Or msg_type = "TSME" Then
                    doc_type = "TSH"
                    Try
                        sql = "Delete from response_file Where reference_no = '" & reference_no & "' and DepartID = '" & DeptID & "' and doc_type = '" & doc_type & "'"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)
                        'insert header
                        sql_msg = "Insert Into response_file(" &
                                "seq_no, file_name, file_date, file_status, doc_no, doc_type," &
                                "reference_no,DepartID" &
                                ")" &
                                "values" &
                                "(" &
                                "1,'" & rcvfileName & "',getdate(),'N','','" & doc_type & "','" & reference_no & "','" & DeptID & "'" &
                                ")"
                        Conn.Update_Insert_Delete_Data(sql_msg, SqlConn)

                    Catch ex As Exception
                        Throw
                    End Try

                End If
                Conn.CloseConnection(SqlConn)


                Dim itmno As Integer = 0
                For Each objData As Object In dt_TranshipmentReject.Rows

                    ' Reject rows carry no declaration number or port, so both are cleared each
                    ' row and go into the detail as empty strings.
                    dec_no = ""
                    port_cd = ""

                    bl_no = Replace(objData("HouseBillofLading").ToString, "'", "''")
                    item_no = Replace(objData("ItemNumber").ToString, "'", "''")
                    msg_code = Replace(objData("ErrorCode").ToString, "'", "''")
                    msg_desc = objData("Message").ToString
                    msg_desc = Replace(msg_desc, "'", "''")

                    sql_detail = ""
                    sql_err = ""
                    ' The connection is opened before the type is checked, and each branch closes
                    ' it.
                    SqlConn = Conn.OpenConnection("")
                    If msg_type = "TSMR" Or msg_type = "TSME" Then
                        doc_type = "TSH"
                        Conn.CloseConnection(SqlConn)
                        ' Unlike the accept path, the sequence number is fetched again for every
                        ' row rather than counted up locally. The connection is closed before the
                        ' call.
                        itmno = gen.getSeqNoString("response_msg " & " where doc_type = '" & doc_type & "'") + 1

                        SqlConn = Conn.OpenConnection("")
                        Try
                            ' Unlike the accept update, this one also rewrites file_name and
                            ' DepartID. doc_no ends as the last row's bill number.
                            sql_msg = "Update response_file Set file_name = '" & rcvfileName & "',file_date = getdate()," &
                                         "doc_no = '" & bl_no & "',DepartID = '" & DeptID & "'"
                            sql_msg &= ",doc_type = '" & doc_type & "'" &
                                           " where reference_no = '" & reference_no & "' and doc_type = '" & doc_type & "'"

                            Conn.Update_Insert_Delete_Data(sql_msg, SqlConn)
                        Catch ex As Exception
                            Throw
                        End Try

                        ' Detail row with status 'R'. It carries the row's ItemNumber and
                        ' ErrorCode and, by column position, RegistrationID as response_no and the
                        ' empty dec_no as receive_ctrn_no.
                        sql_detail = "Insert response_msg(" &
                                "seq_no, file_name, created_date, doc_no, doc_type, port_code, item_no, msg_code, msg_desc, msg_status, " &
                                "response_no, reference_no, receive_ctrn_no,DepartID" &
                                ")" &
                                "values" &
                                "(" &
                                "'" & itmno.ToString & "','" & rcvfileName & "',getdate(),'" & bl_no & "','" & doc_type & "','" & port_cd & "','" & item_no & "','" & msg_code & "','" & msg_desc & "','R','" & receive_ctrn_no & "','" & reference_no & "','" & dec_no & "','" & DeptID & "'" &
                                ")"
                        Conn.Update_Insert_Delete_Data(sql_detail, SqlConn)

                        status = ""
                        ' A blank item number flags every 'S' row of the reference as 'E'.
                        ' Otherwise only the line whose Itemno equals the number is flagged. CInt
                        ' normalises the text, e.g. "007" becomes "7", and text that is not
                        ' numeric throws an InvalidCastException, which reaches the outer Catch.
                        ' Rows already marked 'E' still match, so a repeated reject keeps them
                        ' flagged. Rows in any other status, such as 'A', are left alone.
                        If Trim(item_no) = "" Then
                            sql_err = "Update tship_bl_edi Set label_status = 'E' Where ReferenceNo = '" & reference_no & "' and label_status = 'S'"
                        Else
                            sql_err = "Update tship_bl_edi Set label_status = 'E' Where ReferenceNo = '" & reference_no & "' and Itemno = '" & CInt(item_no).ToString & "' and label_status in ('S','E')"
                        End If

                        Conn.Update_Insert_Delete_Data(sql_err, SqlConn)
                        Conn.CloseConnection(SqlConn)
                    Else
                        ' For a type that is not recognised, the row is skipped and only the
                        ' connection opened above is closed.
                        Conn.CloseConnection(SqlConn)

                    End If

                Next


            End If

        Catch ex As Exception

            ' Closes the shared connection and rethrows the original exception.
            Conn.CloseConnection(SqlConn)
            Throw


        End Try
    End Sub

#End Region

#Region " Set Data From Transit "

    ''' <summary>
    ''' Writes the reply for an accepted transit message, following the tranship accept path with
    ''' different values. Message type GDSA, doc type TGD and table TransitionControlAccept drive
    ''' it. Each row logs an 'A' detail, marks every tgds_bl_edi row of the reference 'A', and
    ''' stores the control number in tgds_edi. For any other type nothing is written.
    ''' </summary>
    Private Sub SetDataFromXMLTransitAccept(ByVal ds As DataSet, ByVal rcvfileName As String)

        Try
            Dim dt_DocControl As New DataTable
            Dim dt_Transit As New DataTable
            Dim swhere, sqlstr, reference_no, doc_type, msg_receive_date, dec_no, reason_reject As String
            Dim receive_ctrn_no, port_cd, bl_no, doc_date, agent_cd, msg_type As String
            Dim seq_no As Integer
            Dim sql, msg_desc, dec_date, sqlstr_detail, item_no, msg_status As String

            Dim status, sql_msg, sql_detail As String
            Dim DeptID, sql_err As String


            dt_DocControl = ds.Tables("DocumentControl")
            ' A missing TransitionControlAccept table leaves dt_Transit as Nothing, so the row
            ' count check throws and the outer Catch handles it.
            dt_Transit = ds.Tables("TransitionControlAccept")

            If dt_DocControl.Rows.Count > 0 And dt_Transit.Rows.Count > 0 Then

                rcvfileName = Replace(rcvfileName, "'", "''")
                reference_no = Replace(dt_DocControl.Rows(0)("ReferenceNumber").ToString, "'", "''")
                msg_type = dt_DocControl.Rows(0)("MessageType").ToString
                receive_ctrn_no = Replace(dt_DocControl.Rows(0)("RegistrationID").ToString, "'", "''")

                sql_msg = ""
                DeptID = ""
                DeptID = "TCD"

                SqlConn = Conn.OpenConnection("")
                If msg_type = "GDSA" Then 'Receive Transit Acceptance Accept 
                    doc_type = "TGD"
                    Try
                        ' Clears any earlier TGD header for this reference and department, so the
                        ' insert below leaves a single fresh header with status 'N'.
                        sql = "Delete from response_file Where reference_no = '" & reference_no & "' and DepartID = '" & DeptID & "' and doc_type = '" & doc_type & "'"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)

                        sql_msg = "Insert Into response_file(" &
                                "seq_no, file_name, file_date, file_status, doc_no, doc_type," &
                                "reference_no,DepartID" &
                                ")" &
                                "values" &
                                "(" &
                                "1,'" & rcvfileName & "',getdate(),'N','','" & doc_type & "','" & reference_no & "','" & DeptID & "'" &
                                ")"
                        Conn.Update_Insert_Delete_Data(sql_msg, SqlConn)
                    Catch ex As Exception
                        Throw
                    End Try

                End If
                Conn.CloseConnection(SqlConn)

                ' As in the tranship accept path, the sequence is fetched only for the first row
                ' and counted up for each row after it.
                Dim itmno As Integer = 0
                For Each objData As Object In dt_Transit.Rows

                    ' The transition control number fills the role the declaration number has in
                    ' the tranship path. It goes into tgds_edi.TGDS_NO and, by column position,
                    ' into response_msg.receive_ctrn_no.
                    dec_no = Replace(objData("TransitionControlNumber").ToString, "'", "''")
                    port_cd = Replace(objData("DischargePort").ToString, "'", "''")

                    ' Here LoadPort, not a bill of lading, becomes doc_no in the header and
                    ' detail. The header keeps the last row's value.
                    bl_no = Replace(objData("LoadPort").ToString, "'", "''")
                    msg_desc = objData("Message").ToString
                    msg_desc = Replace(msg_desc, "'", "''")

                    sql_detail = ""
                    sql_err = ""

                    If msg_type = "GDSA" Then 'Receive Transit Acceptance Accept 

                        doc_type = "TGD"

                        If itmno = 0 Then
                            itmno = gen.getSeqNoString("response_msg " & " where  doc_type = '" & doc_type & "'") + 1
                        Else
                            itmno = itmno + 1
                        End If

                        SqlConn = Conn.OpenConnection("")
                        sql_msg = "Update response_file Set file_date = getdate()," & _
                                       "doc_no = '" & bl_no & "'"
                        sql_msg &= ",doc_type = '" & doc_type & "'" & _
                                       " where reference_no = '" & reference_no & "' and doc_type = '" & doc_type & "'"
                        Conn.Update_Insert_Delete_Data(sql_msg, SqlConn)


                        ' item_no is null, msg_code is empty and msg_status is 'A'. RegistrationID
                        ' lands in response_no because the values are matched by position.
                        sql_detail = "Insert Into response_msg(" &
                                "seq_no, file_name, created_date, doc_no, doc_type, port_code, item_no, msg_code, msg_desc, msg_status, " &
                                "response_no, reference_no, receive_ctrn_no,DepartID" &
                                ")" &
                                "values" &
                                "(" &
                                "'" & itmno.ToString & "','" & rcvfileName & "',getdate(),'" & bl_no & "','" & doc_type & "','" & port_cd & "',null,'','" & msg_desc & "','A','" & receive_ctrn_no & "','" & reference_no & "','" & dec_no & "','" & DeptID & "'" &
                                ")"
                        Conn.Update_Insert_Delete_Data(sql_detail, SqlConn)

                        ' Flags all tgds_bl_edi rows of the reference as accepted, whichever row
                        ' is being processed.
                        sql_err = "Update tgds_bl_edi Set label_status = 'A' Where ReferenceNo = '" & reference_no & "'"
                        Conn.Update_Insert_Delete_Data(sql_err, SqlConn)

                        If msg_type = "GDSA" Then 'Receive Transit Acceptance Accept 
                            ' With several rows, TGDS_NO keeps the control number of the last row
                            ' processed.
                            sql_err = "Update tgds_edi Set TGDS_NO = '" & dec_no & "' Where ReferenceNo = '" & reference_no & "'"
                            Conn.Update_Insert_Delete_Data(sql_err, SqlConn)
                        End If
                        Conn.CloseConnection(SqlConn)

                    End If

                Next


            End If

        Catch ex As Exception

            ' Closes the shared connection before rethrowing unchanged.
            Conn.CloseConnection(SqlConn)
            Throw

        End Try
    End Sub

    ''' <summary>
    ''' Writes the reply for a rejected transit message from TransitionControlReject, handling GDSR
    ''' and GDSE alike. The header is rebuilt under TCD and updated for each row. Each row adds an
    ''' 'R' detail with its error code, and the row's declaration number picks which tgds_bl_edi
    ''' rows are flagged 'E'. Any other type writes nothing.
    ''' </summary>
    Private Sub SetDataFromXMLTransitReject(ByVal ds As DataSet, ByVal rcvfileName As String)

        Try
            Dim dt_DocControl As New DataTable
            Dim dt_Transit As New DataTable
            Dim swhere, sqlstr, reference_no, doc_type, msg_receive_date, dec_no, reason_reject, bl_no, doc_date, agent_cd, msg_type, receive_ctrn_no As String
            Dim seq_no As Integer
            Dim sql, msg_desc, dec_date, sqlstr_detail, decl_no, msg_code, msg_status, port_cd As String
            Dim status, sql_msg, sql_detail As String
            Dim DeptID, sql_err As String

            dt_DocControl = ds.Tables("DocumentControl")
            dt_Transit = ds.Tables("TransitionControlReject")

            If dt_DocControl.Rows.Count > 0 And dt_Transit.Rows.Count > 0 Then


                rcvfileName = Replace(rcvfileName, "'", "''")
                reference_no = Replace(dt_DocControl.Rows(0)("ReferenceNumber").ToString, "'", "''")
                msg_type = dt_DocControl.Rows(0)("MessageType").ToString
                receive_ctrn_no = Replace(dt_DocControl.Rows(0)("RegistrationID").ToString, "'", "''")

                ' Opened and then closed with nothing run on it. The header step reopens the
                ' connection.
                SqlConn = Conn.OpenConnection("")

                DeptID = ""
                If msg_type = "GDSR" Or msg_type = "GDSE" Then
                    DeptID = "TCD"
                End If

                Conn.CloseConnection(SqlConn)
                SqlConn = Conn.OpenConnection("")
                'clear re-transmit flag
                sql_msg = ""
                If msg_type = "GDSR" Or msg_type = "GDSE" Then
                    doc_type = "TGD"
                    Try
                        ' Removes any earlier TGD header for the reference and department, then
                        ' inserts a fresh one with seq_no 1 and an empty doc_no.
                        sql = "Delete from response_file Where reference_no = '" & reference_no & "' and DepartID = '" & DeptID & "' and doc_type = '" & doc_type & "'"
                        Conn.Update_Insert_Delete_Data(sql, SqlConn)
                        'insert header
                        sql_msg = "Insert Into response_file(" &
                                "seq_no, file_name, file_date, file_status, doc_no, doc_type," &
                                "reference_no,DepartID" &
                                ")" &
                                "values" &
                                "(" &
                                "1,'" & rcvfileName & "',getdate(),'N','','" & doc_type & "','" & reference_no & "','" & DeptID & "'" &
                                ")"
                        Conn.Update_Insert_Delete_Data(sql_msg, SqlConn)

                    Catch ex As Exception
                        Throw
                    End Try

                End If
                Conn.CloseConnection(SqlConn)


                Dim itmno As Integer = 0
                For Each objData As Object In dt_Transit.Rows

                    ' Cleared for each row so the detail gets empty strings for the declaration
                    ' and port columns.
                    dec_no = ""
                    port_cd = ""

                    bl_no = Replace(objData("HouseBillofLading").ToString, "'", "''")
                    ' decl_no is used only to choose which tgds_bl_edi rows to flag, not in the
                    ' detail row.
                    decl_no = Replace(objData("DeclarationNumber").ToString, "'", "''")
                    msg_code = Replace(objData("ErrorCode").ToString, "'", "''")
                    msg_desc = objData("Message").ToString
                    msg_desc = Replace(msg_desc, "'", "''")

                    sql_detail = ""
                    sql_err = ""
                    ' Opened before the type test. When the type is not recognised, this
                    ' connection is closed only by a later open or by the outer Catch.
                    SqlConn = Conn.OpenConnection("")
                    If msg_type = "GDSR" Or msg_type = "GDSE" Then
                        doc_type = "TGD"
                        Conn.CloseConnection(SqlConn)
                        ' The number is fetched again for each row, with the connection closed
                        ' first, as in the tranship reject path.
                        itmno = gen.getSeqNoString("response_msg " & " where doc_type = '" & doc_type & "'") + 1

                        SqlConn = Conn.OpenConnection("")
                        Try
                            ' Rewrites the header's file name, date, department and doc_no. doc_no
                            ' ends as the last row's bill number.
                            sql_msg = "Update response_file Set file_name = '" & rcvfileName & "',file_date = getdate()," &
                                         "doc_no = '" & bl_no & "',DepartID = '" & DeptID & "'"
                            sql_msg &= ",doc_type = '" & doc_type & "'" &
                                           " where reference_no = '" & reference_no & "' and doc_type = '" & doc_type & "'"

                            Conn.Update_Insert_Delete_Data(sql_msg, SqlConn)
                        Catch ex As Exception
                            Throw
                        End Try

                        ' Transit reject details have a null item_no. msg_code comes from
                        ' ErrorCode, and msg_status is 'R'.
                        sql_detail = "Insert response_msg(" &
                                "seq_no, file_name, created_date, doc_no, doc_type, port_code, item_no, msg_code, msg_desc, msg_status, " &
                                "response_no, reference_no, receive_ctrn_no,DepartID" &
                                ")" &
                                "values" &
                                "(" &
                                "'" & itmno.ToString & "','" & rcvfileName & "',getdate(),'" & bl_no & "','" & doc_type & "','" & port_cd & "',null,'" & msg_code & "','" & msg_desc & "','R','" & receive_ctrn_no & "','" & reference_no & "','" & dec_no & "','" & DeptID & "'" &
                                ")"
                        Conn.Update_Insert_Delete_Data(sql_detail, SqlConn)

                        status = ""
                        ' A blank declaration number flags every 'S' row of the reference as 'E'.
                        ' Otherwise only rows whose tship_dec_no equals the trimmed number are
                        ' flagged, and rows already 'E' stay matched. A number with surrounding
                        ' spaces, e.g. " D1 ", is therefore compared as "D1".
                        If Trim(decl_no) = "" Then
                            sql_err = "Update tgds_bl_edi Set label_status = 'E' Where ReferenceNo = '" & reference_no & "' and label_status = 'S'"
                        Else
                            sql_err = "Update tgds_bl_edi Set label_status = 'E' Where ReferenceNo = '" & reference_no & "' and tship_dec_no = '" & Trim(decl_no) & "' and label_status in ('S','E')"
                        End If

                        Conn.Update_Insert_Delete_Data(sql_err, SqlConn)
                        Conn.CloseConnection(SqlConn)

                    End If

                Next


            End If

        Catch ex As Exception

            ' Closes the shared connection and rethrows, keeping the original stack trace.
            Conn.CloseConnection(SqlConn)
            Throw


        End Try
    End Sub

#End Region


End Class
