Imports System.Data.SqlClient
Imports System.XML
Imports System.IO

''' <summary>
''' Form that lists audit entries for Send &amp; Receive processing and, for each failed Send File
''' entry, resets the matching send flag from 'S' to 'N'. Load reads the audit settings, builds
''' strConAudi and then calls read_Audilog once. read_Audilog fills ls_transaction either from
''' today's log file or from tblAudilog. btn_ok closes the form and opens tracking. The class-level
''' ds, dt and dr are reused as scratch by both Load and read_Audilog, so neither may rely on their
''' contents after calling the other.
''' </summary>
Public Class dw_auditlog
    ''' <summary>
    ''' One Cls_connection built from the module-level StrConn serves every query here. The
    ''' connections it opens are stored in modGParam.SqlConn and modGParam.SqlConn2, not in this
    ''' object, so each open must be paired with a CloseConnection on the same field.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' Scratch DataSet that is reassigned by every SelectDataset call in this class, so it holds
    ''' only the most recent query result.
    ''' </summary>
    Dim ds As New DataSet
    Dim dt As DataTable
    ''' <summary>
    ''' Loop variable for every For Each over query rows here. After a loop it holds the last row
    ''' visited, which is why the last row wins in each lookup.
    ''' </summary>
    Dim dr As DataRow
    ''' <summary>
    ''' Audit database connection string. It stays empty until dw_auditlog_Load builds it, and
    ''' read_Audilog reads it only in database mode.
    ''' </summary>
    Dim strConAudi As String = ""
    ''' <summary>
    ''' A new array is assigned for each listed entry, so items already in the list are unaffected
    ''' by later rows.
    ''' </summary>
    Dim AnyData() As String
    Dim StrSqlControl As String = ""
    ''' <summary>
    ''' Reused for each listed entry. The item is already in ls_transaction before the field points
    ''' to the next one.
    ''' </summary>
    Dim wItem As ListViewItem

    ''' <summary>
    ''' Fills ls_transaction with audit entries newer than the cutoff in line and, for each failed
    ''' Send File entry, resets the matching 'S' flag to 'N'. In file mode the cutoff is a line
    ''' count, and in database mode it is an ID. Items are only added, never cleared, so calling
    ''' this twice on the same form lists the entries twice. Errors are reported in a message box
    ''' instead of reaching the caller.
    ''' </summary>
    Private Function read_Audilog(ByVal line As Integer)
        ' Declared outside the Try so the outer Catch can close the file number opened below.
        Dim objWriter As Short
        Try
            Dim i As Integer = 0
            Dim ActionAudilog As String = ""
            Dim TimeAudilog As String = ""
            Dim StatusAudilog As String = ""
            Dim prefixDoc As String = ""
            Dim prefixMailbox As String = ""
            ' Position of the prefix in the description, 1-based as InStr returns it, and 0 when
            ' the prefix is absent.
            Dim Refno_pos As Integer = 0
            Dim Ref_No As String = ""
            Dim strArr() As String
            Dim dataTrans As String = ""
            Dim Fname As String = ""
            Dim str As String = ""
            Dim strSql As String = ""
            ' "F" or an empty flag reads today's local log file. Any other value reads tblAudilog
            ' through strConAudi, which dw_auditlog_Load must build before this call.
            If modGParam.sAudiFlag = "F" Or modGParam.sAudiFlag = "" Then
                ' Line counter for the file, compared with line to skip entries that were already
                ' handled.
                Dim noFile As Integer = 0
                ' The name is pathaudilog followed by the current date as yyyyMMdd and ".log".
                ' Entries written to an earlier day's file are never shown from here.
                Dim Filename As String = pathaudilog & Today.ToString("yyyyMMdd") & ".log"
                ' When today's file does not exist, nothing is listed and no flags change.
                If File.Exists(Filename) Then
                    ' FreeFile returns a file number not currently in use, and every later file
                    ' call here must use it.
                    objWriter = FreeFile()
                    ' Opened for sequential text input with read access only.
                    FileOpen(objWriter, Filename, OpenMode.Input, OpenAccess.Read)
                    While Not EOF(objWriter)
                        noFile = noFile + 1
                        ' LineInput returns one line without its line terminator.
                        str = LineInput(objWriter)
                        ' LineInput reads in sequence, so skipped lines are still read and
                        ' counted. noFile counts from 1.
                        If noFile > line Then
                            ' The prefixes are looked up again for each new line. If several rows
                            ' are active, the last row returned is the one used.
                            modGParam.SqlConn = Conn.OpenConnection("")
                            ' Active document prefix, used to find the reference in each
                            ' description.
                            strSql = "select prefix from reference_no where active_status = 'Y'"
                            ds = Conn.SelectDataset(strSql, "document", modGParam.SqlConn)
                            dt = ds.Tables("document")
                            For Each dr In dt.Rows
                                ' With no active row, prefixDoc keeps the value it had for the
                                ' previous log line.
                                prefixDoc = dr("prefix").ToString()
                            Next
                            ' Mailbox prefix, used when the document prefix is absent.
                            strSql = "select mailbox from reference_no_app where active_status = 'Y'"
                            ds = Conn.SelectDataset(strSql, "reference_no_app", modGParam.SqlConn)
                            dt = ds.Tables("reference_no_app")
                            For Each dr In dt.Rows
                                prefixMailbox = dr("mailbox").ToString()
                            Next
                            ' Closed before the line is parsed, so the failed-send branch below
                            ' can open modGParam.SqlConn again on its own.
                            Conn.CloseConnection(modGParam.SqlConn)
                            ' Each log line is read as time:time:time:description:status. The
                            ' first three fields are joined back into the time because the time
                            ' itself contains colons. A line with fewer than five fields is
                            ' skipped. A colon inside the
                            ' description moves part of it into the status field.
                            strArr = Split(str, ":")
                            ' UBound is the highest index, so 4 means five fields. The line
                            ' "10:05:33:text" has UBound 3 and is skipped.
                            If UBound(strArr) < 4 Then Continue While
                            ' Example: "10:05:33:SendFile abc.xml:Failed" splits into five fields,
                            ' giving the time "10:05:33", the description "SendFile abc.xml" and
                            ' the status "Failed".
                            TimeAudilog = strArr(0) & ":" & strArr(1) & ":" & strArr(2)
                            ' Only index 4 is taken, and any fields after it are dropped. For
                            ' "a:b:c:Move file X:Y:Done" the status becomes "Y" and "Done" is
                            ' lost.
                            StatusAudilog = strArr(4)
                            dataTrans = strArr(3)
                            ' The document prefix is tried first. The mailbox prefix is tried only
                            ' when the document prefix does not appear anywhere in the
                            ' description.
                            Refno_pos = InStr(1, dataTrans, prefixDoc)
                            If Refno_pos > 0 Then
                                ' The reference is the 13 characters starting at the prefix. For
                                ' example, a prefix found at position 20 gives characters 20 to
                                ' 32. Mid returns fewer characters if the text ends sooner.
                                Ref_No = Mid(dataTrans, Refno_pos, 13)
                                ' A match followed by an underscore is taken as part of a file
                                ' name, not the reference. The search is repeated from five
                                ' characters past the first match, and the next occurrence is
                                ' used.
                                If InStr(1, Ref_No, prefixDoc & "_") > 0 Then
                                    ' The restart point skips past the first match, so a second
                                    ' occurrence that begins within the next four characters is
                                    ' not found.
                                    Refno_pos = InStr(Refno_pos + 5, dataTrans, prefixDoc)
                                    ' If there is no second occurrence, InStr gives 0 and no
                                    ' reference is taken from the line.
                                    If Refno_pos > 0 Then Ref_No = Mid(dataTrans, Refno_pos, 13) Else Ref_No = ""
                                End If
                            Else
                                ' Reached only when the document prefix is absent. If the document
                                ' prefix was found but only as part of a file name, with no second
                                ' occurrence, Ref_No is already empty and the mailbox prefix is
                                ' not tried.
                                Refno_pos = InStr(1, dataTrans, prefixMailbox)
                                If Refno_pos > 0 Then
                                    ' Takes 13 characters from the mailbox prefix, the same length
                                    ' used for the document prefix.
                                    Ref_No = Mid(dataTrans, Refno_pos, 13)
                                    ' Same underscore rule as for the document prefix, applied to
                                    ' the mailbox prefix.
                                    If InStr(1, Ref_No, prefixMailbox & "_") > 0 Then
                                        Refno_pos = InStr(Refno_pos + 5, dataTrans, prefixMailbox)
                                        If Refno_pos > 0 Then Ref_No = Mid(dataTrans, Refno_pos, 13) Else Ref_No = ""
                                    End If
                                Else
                                    ' Ref_No is declared outside the loop, so it must be cleared
                                    ' here. Otherwise the previous line's reference would be
                                    ' listed again for this line.
                                    Ref_No = ""
                                End If
                            End If
                            ' The first matching text decides the action, and anything unmatched
                            ' is labelled Receive File. Only the "MOVE FILE" test ignores case.
                            If InStr(1, dataTrans, "Sign file") > 0 Then
                                ' "Sign file" is tested before "SendFile", so a description
                                ' containing both is labelled Sign file and triggers no flag
                                ' reset.
                                ActionAudilog = "Sign file"
                            ElseIf InStr(1, dataTrans, "Compress") > 0 Then
                                ActionAudilog = "Compress"
                            ElseIf InStr(1, dataTrans, "SendFile") > 0 Then
                                ' Only this label leads to the flag reset further down. The label
                                ' is fixed text, so the later comparison with "Send File" matches
                                ' exactly.
                                ActionAudilog = "Send File"

                            ElseIf InStr(1, UCase(dataTrans), "MOVE FILE") > 0 Then
                                ActionAudilog = "Move File"

                            Else
                                ' Receive File is the fallback, so unrecognised descriptions are
                                ' still listed under an action.
                                ActionAudilog = "Receive File"
                            End If

                            ' Fname is cleared for each line. A line with none of these
                            ' markers has no document type and resets no send flag.
                            Fname = ""
                            ' The document-type markers are tested in this order, and the first
                            ' one found sets Fname. Fname chooses the table whose flag is reset.
                            If InStr(1, dataTrans, "VSED") > 0 Then
                                Fname = "CUSREP"
                            ElseIf InStr(1, dataTrans, "SAOPER") > 0 Then
                                Fname = "SAOPER"
                            ElseIf InStr(1, dataTrans, "MMAN") > 0 Then
                                Fname = "MMAN"
                            ElseIf InStr(1, dataTrans, "CLIS") > 0 Then
                                Fname = "CLIS"
                            ElseIf InStr(1, dataTrans, "CANMAN") > 0 Then
                                Fname = "CANCEL"
                            ElseIf InStr(1, dataTrans, "TSHIP") > 0 Then
                                Fname = "TSHIP"
                            End If

                            ' Lines where no reference is found are neither listed nor used to
                            ' reset send flags.
                            If Ref_No <> "" Then

                                ' The array order must match the column order in the designer: a
                                ' blank hidden first column (width 0), then Action, Reference No.,
                                ' Transaction Time, Status and Description, because Status was
                                ' added before Description.
                                AnyData = New String() {"", ActionAudilog, Ref_No, TimeAudilog, StatusAudilog, dataTrans}
                                wItem = New ListViewItem(AnyData)
                                ' The first string becomes the item text and the remaining strings
                                ' become its subitems, one per column.
                                Me.ls_transaction.Items.Add(wItem)
                                ' Quotes are doubled only after the item is added, so the list
                                ' shows the reference as read, while the SQL below gets the
                                ' escaped form.
                                Ref_No = Replace(Ref_No, "'", "''")

                                Dim sqlControl As String = ""
                                Dim connText As String = ""
                                ' Database flags change only for a "Send File" action whose
                                ' status, once trimmed, is exactly "Failed". The comparison is
                                ' case-sensitive.
                                If ActionAudilog = "Send File" Then
                                    ' Any other status, including Success or an empty status,
                                    ' leaves the database unchanged.
                                    If Trim(StatusAudilog) = "Failed" Then
                                        ' Opened only for failed Send File entries, and closed
                                        ' again after at most one update below.
                                        modGParam.SqlConn = Conn.OpenConnection("")

                                        ' Only rows still marked 'S' go back to 'N', so reading
                                        ' the same failed entry again changes nothing further. The
                                        ' destination markers are tested in order, TCD, PATBKK,
                                        ' THPATLCB, MD, OPS, B2B, and the first match decides the
                                        ' single column that is reset.
                                        If Fname = "CUSREP" Then

                                            ' A description containing TCD resets only the base
                                            ' column, even if it also contains another marker such
                                            ' as MD.
                                            If InStr(1, dataTrans, "TCD") > 0 Then
                                                ' Example: a reference 12'34 arrives here as 12''34,
                                                ' so the filter reads reference_no = '12''34'. The
                                                ' flag_accept = 'S' condition leaves rows that are
                                                ' already 'N', or in any other state, untouched.
                                                sqlControl = "Update cusrep_det_edi set flag_accept = 'N' Where reference_no = '" & Ref_No & "' and flag_accept = 'S'"
                                                Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)

                                            ElseIf InStr(1, dataTrans, "PATBKK") > 0 Then
                                                ' PATBKK maps to the _bkk column, THPATLCB to _lcb,
                                                ' MD to _md, OPS to _ops and B2B to _b2b. Each table
                                                ' below that has suffixed columns follows the same
                                                ' pattern.
                                                sqlControl = "Update cusrep_det_edi set flag_accept_bkk = 'N' Where reference_no = '" & Ref_No & "' and flag_accept_bkk = 'S'"
                                                Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)

                                            ElseIf InStr(1, dataTrans, "THPATLCB") > 0 Then
                                                sqlControl = "Update cusrep_det_edi set flag_accept_lcb = 'N' Where reference_no = '" & Ref_No & "' and flag_accept_lcb = 'S'"
                                                Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)

                                            ElseIf InStr(1, dataTrans, "MD") > 0 Then
                                                sqlControl = "Update cusrep_det_edi set flag_accept_md = 'N' Where reference_no = '" & Ref_No & "' and flag_accept_md = 'S'"
                                                Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)

                                            ElseIf InStr(1, dataTrans, "OPS") > 0 Then
                                                sqlControl = "Update cusrep_det_edi set flag_accept_ops = 'N' Where reference_no = '" & Ref_No & "' and flag_accept_ops = 'S'"
                                                Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)

                                            ElseIf InStr(1, dataTrans, "B2B") > 0 Then
                                                ' B2B is checked only for CUSREP. The other document
                                                ' types have no B2B column reset.
                                                sqlControl = "Update cusrep_det_edi set flag_accept_b2b = 'N' Where reference_no = '" & Ref_No & "' and flag_accept_b2b = 'S'"
                                                Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)
                                            End If

                                        ElseIf Fname = "SAOPER" Then
                                            ' SAOPER failures reset the label_status columns in
                                            ' mman_bl_edi.
                                            If InStr(1, dataTrans, "TCD") > 0 Then
                                                sqlControl = "Update mman_bl_edi set label_status = 'N' Where reference_no = '" & Ref_No & "' and label_status = 'S'"
                                                Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)

                                            ElseIf InStr(1, dataTrans, "PATBKK") > 0 Then
                                                sqlControl = "Update mman_bl_edi set label_status_bkk = 'N' Where reference_no = '" & Ref_No & "' and label_status_bkk = 'S'"
                                                Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)

                                            ElseIf InStr(1, dataTrans, "THPATLCB") > 0 Then
                                                sqlControl = "Update mman_bl_edi set label_status_lcb = 'N' Where reference_no = '" & Ref_No & "' and label_status_lcb = 'S'"
                                                Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)

                                            ElseIf InStr(1, dataTrans, "MD") > 0 Then
                                                sqlControl = "Update mman_bl_edi set label_status_md = 'N' Where reference_no = '" & Ref_No & "' and label_status_md = 'S'"
                                                Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)

                                            ElseIf InStr(1, dataTrans, "OPS") > 0 Then
                                                sqlControl = "Update mman_bl_edi set label_status_ops = 'N' Where reference_no = '" & Ref_No & "' and label_status_ops = 'S'"
                                                Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)
                                            End If
                                        ElseIf Fname = "MMAN" Then
                                            ' MMAN failures reset hman_bl_edi, not mman_bl_edi,
                                            ' which SAOPER uses.
                                            If InStr(1, dataTrans, "TCD") > 0 Then
                                                sqlControl = "Update hman_bl_edi set label_status = 'N' Where reference_no = '" & Ref_No & "' and label_status = 'S'"
                                                Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)

                                            ElseIf InStr(1, dataTrans, "PATBKK") > 0 Then
                                                sqlControl = "Update hman_bl_edi set label_status_bkk = 'N' Where reference_no = '" & Ref_No & "' and label_status_bkk = 'S'"
                                                Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)

                                            ElseIf InStr(1, dataTrans, "THPATLCB") > 0 Then
                                                sqlControl = "Update hman_bl_edi set label_status_lcb = 'N' Where reference_no = '" & Ref_No & "' and label_status_lcb = 'S'"
                                                Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)

                                            ElseIf InStr(1, dataTrans, "MD") > 0 Then
                                                sqlControl = "Update hman_bl_edi set label_status_md = 'N' Where reference_no = '" & Ref_No & "' and label_status_md = 'S'"
                                                Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)

                                            ElseIf InStr(1, dataTrans, "OPS") > 0 Then
                                                sqlControl = "Update hman_bl_edi set label_status_ops = 'N' Where reference_no = '" & Ref_No & "' and label_status_ops = 'S'"
                                                Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)
                                            End If
                                        ElseIf Fname = "CLIS" Then
                                            ' CLIS failures reset the label_status columns in
                                            ' baplie_bl_edi.
                                            If InStr(1, dataTrans, "TCD") > 0 Then
                                                sqlControl = "Update baplie_bl_edi set label_status = 'N' Where reference_no = '" & Ref_No & "' and label_status = 'S'"
                                                Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)

                                            ElseIf InStr(1, dataTrans, "PATBKK") > 0 Then
                                                sqlControl = "Update baplie_bl_edi set label_status_bkk = 'N' Where reference_no = '" & Ref_No & "' and label_status_bkk = 'S'"
                                                Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)

                                            ElseIf InStr(1, dataTrans, "THPATLCB") > 0 Then
                                                sqlControl = "Update baplie_bl_edi set label_status_lcb = 'N' Where reference_no = '" & Ref_No & "' and label_status_lcb = 'S'"
                                                Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)

                                            ElseIf InStr(1, dataTrans, "MD") > 0 Then
                                                sqlControl = "Update baplie_bl_edi set label_status_md = 'N' Where reference_no = '" & Ref_No & "' and label_status_md = 'S'"
                                                Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)

                                            ElseIf InStr(1, dataTrans, "OPS") > 0 Then
                                                sqlControl = "Update baplie_bl_edi set label_status_ops = 'N' Where reference_no = '" & Ref_No & "' and label_status_ops = 'S'"
                                                Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)
                                            End If
                                        ElseIf Fname = "CANCEL" Then
                                            ' CANCEL failures reset the status_send columns of
                                            ' cancel_edi instead of label_status columns.
                                            If InStr(1, dataTrans, "TCD") > 0 Then
                                                sqlControl = "Update cancel_edi set status_send = 'N' Where reference_no = '" & Ref_No & "' and status_send = 'S'"
                                                Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)

                                            ElseIf InStr(1, dataTrans, "PATBKK") > 0 Then
                                                sqlControl = "Update cancel_edi set status_send_bkk = 'N' Where reference_no = '" & Ref_No & "' and status_send_bkk = 'S'"
                                                Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)

                                            ElseIf InStr(1, dataTrans, "THPATLCB") > 0 Then
                                                sqlControl = "Update cancel_edi set status_send_lcb = 'N' Where reference_no = '" & Ref_No & "' and status_send_lcb = 'S'"
                                                Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)

                                            ElseIf InStr(1, dataTrans, "MD") > 0 Then
                                                sqlControl = "Update cancel_edi set status_send_md = 'N' Where reference_no = '" & Ref_No & "' and status_send_md = 'S'"
                                                Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)

                                            ElseIf InStr(1, dataTrans, "OPS") > 0 Then
                                                sqlControl = "Update cancel_edi set status_send_ops = 'N' Where reference_no = '" & Ref_No & "' and status_send_ops = 'S'"
                                                Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)
                                            End If
                                        ElseIf Fname = "TSHIP" Then
                                            If InStr(1, dataTrans, "TCD") > 0 Then
                                                ' This table keys on ReferenceNo rather than
                                                ' reference_no. Only the TCD destination is reset
                                                ' here; failed sends to other destinations leave
                                                ' this table unchanged.
                                                sqlControl = "Update tship_bl_edi set label_status = 'N' Where ReferenceNo = '" & Ref_No & "' and label_status = 'S'"
                                                ' The statement is passed with modGParam.SqlConn,
                                                ' which is closed after this If chain.
                                                Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)
                                            End If
                                        End If
                                        ' A connection is opened and closed for each failed send,
                                        ' separately from the prefix lookup above.
                                        Conn.CloseConnection(modGParam.SqlConn)
                                    Else
                                    End If
                                End If
                            End If
                        End If
                    End While
                    ' Reached only after the whole file is read. If an exception leaves the loop,
                    ' the outer Catch closes the file number instead.
                    FileClose(objWriter)

                End If
            Else
                ' The audit log is read through SqlConn2. The prefix lookup below still uses
                ' modGParam.SqlConn.
                modGParam.SqlConn2 = Conn.OpenConnection(strConAudi)
                Dim dsAudilog As New DataSet
                Dim dtAudilog As New DataSet
                Dim dtt As DataTable
                Dim wtAudilog As DataTable
                Dim wr As Object
                ' Only the active MMAN row of reference_no is read. Its prefix column becomes the
                ' MailBox filter for tblAudilog.
                Dim strSqlAudilog As String = "Select * from reference_no where active_status = 'Y' and doc_code = 'MMAN'"
                Dim prefixAudilog As String = ""
                dsAudilog = Conn.SelectDataset(strSqlAudilog, "reference_no", modGParam.SqlConn)
                dtt = dsAudilog.Tables("reference_no")
                ' If more than one active MMAN reference row exists, the last row read sets the
                ' mailbox that the log is filtered by.
                For Each dr In dtt.Rows
                    prefixAudilog = dr("prefix").ToString()
                Next

                ' An error in this block stops the remaining rows and shows a message. The closes
                ' after End Try still run.
                Try
                    ' The ID filter uses the same cutoff that file mode uses as a line count, so
                    ' c_lineAudilog serves both sources.
                    Dim strSqlMasAudilog As String = "Select *  From tblAudilog Where MailBox = '" & Replace(prefixAudilog, "'", "''") & "' and ID > " & line.ToString
                    ' This query runs on SqlConn2, the audit connection. The updates below go
                    ' through SqlConn instead.
                    dtAudilog = Conn.SelectDataset(strSqlMasAudilog, "tblAudilog", modGParam.SqlConn2)
                    wtAudilog = dtAudilog.Tables("tblAudilog")

                    ' wr is typed as Object, so each column lookup is late-bound and resolved at
                    ' run time. A missing column raises an error that the inner Catch reports.
                    For Each wr In wtAudilog.Rows
                        ' ActionDate fills the Transaction Time column. The Refno and Action
                        ' columns are used as stored, with no prefix search.
                        TimeAudilog = wr("ActionDate").ToString()
                        StatusAudilog = wr("Status").ToString
                        dataTrans = wr("FileName").ToString
                        Ref_No = wr("Refno").ToString
                        ' The stored Action text is later compared with "Send File", so rows
                        ' written with any other spelling are listed but never reset.
                        ActionAudilog = wr("Action").ToString
                        ' As in file mode, Fname is cleared for each row, so a row with no marker
                        ' resets no send flag.
                        Fname = ""
                        ' Same marker order as in file mode, checked against the FileName column.
                        If InStr(1, dataTrans, "VSED") > 0 Then
                            Fname = "CUSREP"
                        ElseIf InStr(1, dataTrans, "SAOPER") > 0 Then
                            Fname = "SAOPER"
                        ElseIf InStr(1, dataTrans, "MMAN") > 0 Then
                            Fname = "MMAN"
                        ElseIf InStr(1, dataTrans, "CLIS") > 0 Then
                            Fname = "CLIS"
                        ElseIf InStr(1, dataTrans, "CANMAN") > 0 Then
                            Fname = "CANCEL"
                        ElseIf InStr(1, dataTrans, "TSHIP") > 0 Then
                            Fname = "TSHIP"
                        End If
                        ' A Refno that is NULL or blank converts to no text, so the row is skipped
                        ' here.
                        If Ref_No <> "" Then
                            AnyData = New String() {"", ActionAudilog, Ref_No, TimeAudilog, StatusAudilog, dataTrans}

                            ' Listed with the same six-column layout as in file mode.
                            wItem = New ListViewItem(AnyData)
                            Me.ls_transaction.Items.Add(wItem)
                            ' Quotes are doubled only after listing, as in file mode, so the list
                            ' shows the stored value.
                            Ref_No = Replace(Ref_No, "'", "''")
                            Dim sqlControl As String = ""
                            Dim connText As String = ""
                            ' The Action column must hold exactly "Send File" for a failed row to
                            ' be reset.
                            If ActionAudilog = "Send File" Then

                                ' The status is trimmed before an exact, case-sensitive
                                ' comparison, so " Failed " matches but "FAILED" does not.
                                If Trim(StatusAudilog) = "Failed" Then
                                    ' Opens the main connection for the update, separate from the
                                    ' SqlConn2 audit connection that the loop is still using.
                                    modGParam.SqlConn = Conn.OpenConnection("")

                                    ' The table and column chosen for each Fname and destination
                                    ' marker are the same as in file mode. A change to one mapping
                                    ' must be made in both places.
                                    If Fname = "CUSREP" Then

                                        If InStr(1, dataTrans, "TCD") > 0 Then
                                            sqlControl = "Update cusrep_det_edi set flag_accept = 'N' Where reference_no = '" & Ref_No & "' and flag_accept = 'S'"
                                            Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)
                                        ElseIf InStr(1, dataTrans, "PATBKK") > 0 Then
                                            sqlControl = "Update cusrep_det_edi set flag_accept_bkk = 'N' Where reference_no = '" & Ref_No & "' and flag_accept_bkk = 'S'"
                                            Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)
                                        ElseIf InStr(1, dataTrans, "THPATLCB") > 0 Then
                                            sqlControl = "Update cusrep_det_edi set flag_accept_lcb = 'N' Where reference_no = '" & Ref_No & "' and flag_accept_lcb = 'S'"
                                            Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)
                                        ElseIf InStr(1, dataTrans, "MD") > 0 Then
                                            sqlControl = "Update cusrep_det_edi set flag_accept_md = 'N' Where reference_no = '" & Ref_No & "' and flag_accept_md = 'S'"
                                            Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)
                                        ElseIf InStr(1, dataTrans, "OPS") > 0 Then
                                            sqlControl = "Update cusrep_det_edi set flag_accept_ops = 'N' Where reference_no = '" & Ref_No & "' and flag_accept_ops = 'S'"
                                            Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)
                                        End If


                                    ElseIf Fname = "SAOPER" Then
                                        If InStr(1, dataTrans, "TCD") > 0 Then
                                            sqlControl = "Update mman_bl_edi set label_status = 'N' Where reference_no = '" & Ref_No & "' and label_status = 'S'"
                                            Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)
                                        ElseIf InStr(1, dataTrans, "PATBKK") > 0 Then
                                            sqlControl = "Update mman_bl_edi set label_status_bkk = 'N' Where reference_no = '" & Ref_No & "' and label_status_bkk = 'S'"
                                            Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)
                                        ElseIf InStr(1, dataTrans, "THPATLCB") > 0 Then
                                            sqlControl = "Update mman_bl_edi set label_status_lcb = 'N' Where reference_no = '" & Ref_No & "' and label_status_lcb = 'S'"
                                            Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)
                                        ElseIf InStr(1, dataTrans, "MD") > 0 Then
                                            sqlControl = "Update mman_bl_edi set label_status_md = 'N' Where reference_no = '" & Ref_No & "' and label_status_md = 'S'"
                                            Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)
                                        ElseIf InStr(1, dataTrans, "OPS") > 0 Then
                                            sqlControl = "Update mman_bl_edi set label_status_ops = 'N' Where reference_no = '" & Ref_No & "' and label_status_ops = 'S'"
                                            Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)
                                        End If
                                    ElseIf Fname = "MMAN" Then
                                        If InStr(1, dataTrans, "TCD") > 0 Then
                                            sqlControl = "Update hman_bl_edi set label_status = 'N' Where reference_no = '" & Ref_No & "' and label_status = 'S'"
                                            Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)
                                        ElseIf InStr(1, dataTrans, "PATBKK") > 0 Then
                                            sqlControl = "Update hman_bl_edi set label_status_bkk = 'N' Where reference_no = '" & Ref_No & "' and label_status_bkk = 'S'"
                                            Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)
                                        ElseIf InStr(1, dataTrans, "THPATLCB") > 0 Then
                                            sqlControl = "Update hman_bl_edi set label_status_lcb = 'N' Where reference_no = '" & Ref_No & "' and label_status_lcb = 'S'"
                                            Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)
                                        ElseIf InStr(1, dataTrans, "MD") > 0 Then
                                            sqlControl = "Update hman_bl_edi set label_status_md = 'N' Where reference_no = '" & Ref_No & "' and label_status_md = 'S'"
                                            Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)
                                        ElseIf InStr(1, dataTrans, "OPS") > 0 Then
                                            sqlControl = "Update hman_bl_edi set label_status_ops = 'N' Where reference_no = '" & Ref_No & "' and label_status_ops = 'S'"
                                            Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)
                                        End If
                                    ElseIf Fname = "CLIS" Then
                                        If InStr(1, dataTrans, "TCD") > 0 Then
                                            sqlControl = "Update baplie_bl_edi set label_status = 'N' Where reference_no = '" & Ref_No & "' and label_status = 'S'"
                                            Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)
                                        ElseIf InStr(1, dataTrans, "PATBKK") > 0 Then
                                            sqlControl = "Update baplie_bl_edi set label_status_bkk = 'N' Where reference_no = '" & Ref_No & "' and label_status_bkk = 'S'"
                                            Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)
                                        ElseIf InStr(1, dataTrans, "THPATLCB") > 0 Then
                                            sqlControl = "Update baplie_bl_edi set label_status_lcb = 'N' Where reference_no = '" & Ref_No & "' and label_status_lcb = 'S'"
                                            Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)
                                        ElseIf InStr(1, dataTrans, "MD") > 0 Then
                                            sqlControl = "Update baplie_bl_edi set label_status_md = 'N' Where reference_no = '" & Ref_No & "' and label_status_md = 'S'"
                                            Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)
                                        ElseIf InStr(1, dataTrans, "OPS") > 0 Then
                                            sqlControl = "Update baplie_bl_edi set label_status_ops = 'N' Where reference_no = '" & Ref_No & "' and label_status_ops = 'S'"
                                            Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)
                                        End If
                                    ElseIf Fname = "CANCEL" Then
                                        If InStr(1, dataTrans, "TCD") > 0 Then
                                            sqlControl = "Update cancel_edi set status_send = 'N' Where reference_no = '" & Ref_No & "' and status_send = 'S'"
                                            Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)
                                        ElseIf InStr(1, dataTrans, "PATBKK") > 0 Then
                                            sqlControl = "Update cancel_edi set status_send_bkk = 'N' Where reference_no = '" & Ref_No & "' and status_send_bkk = 'S'"
                                            Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)
                                        ElseIf InStr(1, dataTrans, "THPATLCB") > 0 Then
                                            sqlControl = "Update cancel_edi set status_send_lcb = 'N' Where reference_no = '" & Ref_No & "' and status_send_lcb = 'S'"
                                            Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)
                                        ElseIf InStr(1, dataTrans, "MD") > 0 Then
                                            sqlControl = "Update cancel_edi set status_send_md = 'N' Where reference_no = '" & Ref_No & "' and status_send_md = 'S'"
                                            Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)
                                        ElseIf InStr(1, dataTrans, "OPS") > 0 Then
                                            sqlControl = "Update cancel_edi set status_send_ops = 'N' Where reference_no = '" & Ref_No & "' and status_send_ops = 'S'"
                                            Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)
                                        End If
                                    ElseIf Fname = "TSHIP" Then
                                        If InStr(1, dataTrans, "TCD") > 0 Then
                                            ' As in file mode, only the TCD destination is reset
                                            ' for TSHIP, and the key column is ReferenceNo.
                                            sqlControl = "Update tship_bl_edi set label_status = 'N' Where ReferenceNo = '" & Ref_No & "' and label_status = 'S'"
                                            Conn.Update_Insert_Delete_Data(sqlControl, modGParam.SqlConn)
                                        End If
                                    End If
                                    ' Closed for each row, so each failed row opens and closes its
                                    ' own connection.
                                    Conn.CloseConnection(modGParam.SqlConn)
                                Else
                                End If
                            End If

                        End If


                    Next
                Catch ex As Exception
                    ' ex.ToString includes the stack trace in the message.
                    MsgBox(ex.ToString)
                End Try
                ' Both connections are closed here, whether the row loop ended normally or through
                ' the inner Catch.
                Conn.CloseConnection(modGParam.SqlConn)
                Conn.CloseConnection(modGParam.SqlConn2)

            End If
        Catch ex As Exception
            ' Closes the database connections, and the log file if the exception came while it
            ' was open, then shows the full exception text.
            Conn.CloseConnection(modGParam.SqlConn)
            ' The close is skipped while SqlConn2 is still Nothing.
            If modGParam.SqlConn2 IsNot Nothing Then Conn.CloseConnection(modGParam.SqlConn2)
            FileClose(objWriter)
            MsgBox(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Loads the audit settings into modGParam before the log is read. If xml_doc_path has several
    ''' rows, the last row wins.
    ''' </summary>
    Private Sub dw_auditlog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim StrSql As String
            ' The settings come from the main database through modGParam.SqlConn.
            modGParam.SqlConn = Conn.OpenConnection("")
            ' Every row of xml_doc_path is read, and each one overwrites the same modGParam
            ' fields.
            StrSql = "select * from xml_doc_path "
            ds = Conn.SelectDataset(StrSql, "xml_doc_path", modGParam.SqlConn)
            dt = ds.Tables("xml_doc_path")
            For Each dr In dt.Rows
                ' In read_Audilog, AudiFg decides whether entries come from the daily log file
                ' ("F" or blank) or from tblAudilog.
                modGParam.sAudiFlag = dr("AudiFg").ToString()
                ' The server, database, user and password feed strConAudi below.
                modGParam.sAudiServer = dr("AudiServer").ToString()
                modGParam.sAudiDB = dr("AudiDB").ToString()
                modGParam.sAudiPort = dr("AudiPort").ToString()
                modGParam.sAudiUser = dr("AudiUser").ToString()
                modGParam.sAudiPass = dr("AudiPass").ToString()
            Next

            ' A blank user name and password together select Windows authentication. Otherwise a
            ' SQL login is used.
            If (Trim(modGParam.sAudiUser) = "" And Trim(modGParam.sAudiPass) = "") Then
                ' Example: server S1 and database AuditDb give
                ' "Server=S1;Database=AuditDb;Trusted_Connection=True;".
                strConAudi = "Server=" & modGParam.sAudiServer & ";Database=" & modGParam.sAudiDB & ";Trusted_Connection=True;"
            Else
                ' The SQL-login form also sets Max Pool Size=1024 and Enlist=true. The
                ' Windows-authentication form leaves both at their SqlClient defaults.
                strConAudi = "Server=" & modGParam.sAudiServer & ";Database=" & modGParam.sAudiDB & ";User ID=" & modGParam.sAudiUser & ";Password=" & modGParam.sAudiPass & ";Max Pool Size=1024;Enlist=true"
            End If

            ' Closed before read_Audilog runs, because read_Audilog opens its own connections.
            Conn.CloseConnection(modGParam.SqlConn)
        Catch ex As Exception
            ' On failure only the connection is closed. No message is shown and the form still
            ' loads.
            Conn.CloseConnection(modGParam.SqlConn)
        End Try
        ' This runs even when the settings query failed. In that case the modGParam audit fields
        ' keep whatever values they held before.
        read_Audilog(modGParam.c_lineAudilog)
    End Sub

    ''' <summary>
    ''' The success message is shown whatever the list contains. Close does not leave this handler,
    ''' so the tracking form still opens afterwards as a new MDI child, once the other children are
    ''' closed.
    ''' </summary>
    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        MsgBox("Send & Receive File Success")
        ' Close is called before the new form is created, and the rest of this handler still runs
        ' after it.
        Me.Close()
        ' tr is created outside the Try, so an error in the tracking constructor is not caught by
        ' this handler's Catch.
        Dim tr As New tracking
        Try
            ' The other MDI children of MainMenu are closed before tracking is shown.
            MainMenu.CloseAllChildForm()
            ' MainMenu is used through its default form instance.
            tr.MdiParent = MainMenu
            ' Shown as an MDI child of MainMenu.
            tr.Show()

        Catch ex As Exception
            ' Errors show only ex.Message, unlike read_Audilog, which shows the full exception
            ' text.
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
