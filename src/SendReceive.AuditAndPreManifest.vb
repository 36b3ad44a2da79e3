' Processes inbound response data for the form in three ways. One routine writes parsed audit rows
' from a DataSet into the response_file, response_msg and tship_bl_edi tables. Another scans the
' receive folder for XML and TXT response files and deletes the ones it handles. A third sets
' c_lineAudilog either from the line count of today's log file or from the highest tblAudilog ID.
' All database work goes through the shared Conn helper and the form-level SqlConn and SqlConn2
' fields, which each routine opens and closes itself, and ShellandWait runs an external program
' and blocks until it ends.
Imports System.IO
Imports System.Xml
Partial Public Class SendReceive
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expects ds to hold a DocumentControl table, whose first row gives the reference, message
    ''' type and registration, and a GoodsAudit table with one row per audit item; nothing is
    ''' written unless both tables have rows. Only message type GCLD is acted on, under doc type TSH
    ''' and DepartID TCD. The response_file row for the reference is replaced first, then each audit
    ''' row updates it, adds a response_msg row and marks tship_bl_edi as 'U'. Other message types
    ''' open and close a connection and write nothing.
    ''' </summary>
    Private Sub SetDataFromXMLTransitAudit(ByVal ds As DataSet, ByVal rcvfileName As String)
        Dim dtH As DataTable, dtH_D As DataTable
        Dim ReferenceNo As String, DeclarationNo As String
        Dim DateTransmit As String
        Dim LoadPort As String, DischargePort As String
        Dim MsgType As String, Message As String
        Dim strMessage As String, strSQL As String
        Dim strDoc_type As String, strDepartID As String
        Dim strSQL_update As String
        Dim wPassNo As String

        Try
            dtH = New DataTable : dtH_D = New DataTable
            ' A missing table gives Nothing here, and reading its Rows then throws into the outer
            ' handler, which closes SqlConn and rethrows.
            dtH = ds.Tables("DocumentControl")                                      'Document Control
            dtH_D = ds.Tables("GoodsAudit")                                         'Data Package

            If dtH.Rows.Count > 0 And dtH_D.Rows.Count > 0 Then
                ' Single quotes are doubled in each value spliced into SQL text, so a value such
                ' as AB'1 becomes AB''1 and stays inside its literal.
                ReferenceNo = Replace(dtH.Rows(0).Item("ReferenceNumber").ToString, "'", "''")
                MsgType = dtH.Rows(0).Item("MessageType").ToString
                wPassNo = Replace(dtH.Rows(0).Item("RegistrationID").ToString, "'", "''") 'ทะเบียน
                strSQL = "" : strMessage = ""
                strDepartID = "TCD"
                SqlConn = Conn.OpenConnection("")
                If MsgType = "GCLD" Then
                    strDoc_type = "TSH"
                    Try
                        ' Deleting before inserting leaves one response_file row per reference,
                        ' depart and doc type when the same response arrives again; seq_no is 1
                        ' and file_status starts as 'N'. Any failure in these two statements is
                        ' swallowed, and the audit rows are still processed.
                        strSQL_update = "Delete from response_file" & _
                                        " Where reference_no = '" & ReferenceNo & "'" & _
                                        " and DepartID = '" & strDepartID & "'" & _
                                        " and doc_type = '" & strDoc_type & "'"
                        Conn.Update_Insert_Delete_Data(strSQL_update, SqlConn)

                        strSQL = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        strSQL = strSQL & "(1,'" & Replace(rcvfileName, "'", "''") & "',getdate(),'N','','" & strDoc_type & "','" & ReferenceNo & "','" & strDepartID & "')"
                        Conn.Update_Insert_Delete_Data(strSQL, SqlConn)
                    Catch ex As Exception

                    End Try
                End If
                ' The connection is closed before the row loop, which opens a fresh one for each
                ' audit row.
                Conn.CloseConnection(SqlConn)
                Dim i As Integer = 0
                For Each dr As Object In dtH_D.Rows
                    DeclarationNo = Replace(dr("DeclarationNumber").ToString, "'", "''")
                    ' A GoodsAudit row from a table without a DischargePort column throws on
                    ' access, which is caught so that port_code is stored as empty.
                    Try
                        DischargePort = Replace(dr("DischargePort").ToString, "'", "''")
                    Catch ex As Exception
                        DischargePort = ""
                    End Try

                    LoadPort = Replace(dr("LoadPort").ToString, "'", "''")
                    Message = dr("Message").ToString
                    DateTransmit = Replace(dr("AuditDateTime").ToString, "'", "''")
                    strMessage = "" : strSQL_update = ""
                    ' Message is read raw and escaped only here, just before it goes into the
                    ' response_msg insert.
                    Message = Replace(Message, "'", "''")
                    If MsgType = "GCLD" Then
                        strDoc_type = "TSH"
                        ' The first GCLD row takes its seq_no from gen.getSeqNoString over the TSH
                        ' response_msg rows plus one, and each later row adds one. If the call
                        ' returns 41 and there are three rows, the numbers are 42, 43 and 44.
                        If i = 0 Then
                            i = gen.getSeqNoString("response_msg " & _
                                         " where  doc_type = '" & strDoc_type & "'") + 1
                        Else
                            i = i + 1
                        End If
                        SqlConn = Conn.OpenConnection("")
                        ' Every audit row rewrites the same response_file row, so after the loop
                        ' doc_no holds the last row's LoadPort.
                        strSQL = "Update response_file Set file_date = getdate(),doc_no = '" & LoadPort & "'"
                        strSQL = strSQL & ",doc_type = '" & strDoc_type & "' where reference_no = '" & ReferenceNo & "' and doc_type = '" & strDoc_type & "'"
                        Conn.Update_Insert_Delete_Data(strSQL, SqlConn)


                        ' LoadPort goes to doc_no, DischargePort to port_code, the header's
                        ' RegistrationID to response_no and the row's DeclarationNumber to
                        ' receive_ctrn_no. item_no is null, msg_code is empty and msg_status is
                        ' 'U'.
                        strMessage = "Insert Into response_msg(seq_no, file_name, created_date, doc_no, doc_type, port_code, item_no, msg_code, msg_desc, msg_status, response_no, reference_no, receive_ctrn_no,DepartID)values"
                        strMessage = strMessage & "('" & i.ToString & "','" & Replace(rcvfileName, "'", "''") & "',getdate(),'" & LoadPort & "','" & strDoc_type & "','" & DischargePort & "'"
                        strMessage = strMessage & ",null,'','" & Message & "','U'"
                        strMessage = strMessage & ",'" & wPassNo & "','" & ReferenceNo & "','" & DeclarationNo & "','" & strDepartID & "')"
                        Conn.Update_Insert_Delete_Data(strMessage, SqlConn)
                        ' AuditDateTime is written as the text taken from the data, so converting
                        ' it is left to the database.
                        strSQL_update = "Update tship_bl_edi Set label_status = 'U',AuditDateTime = '" & DateTransmit & "' Where ReferenceNo = '" & ReferenceNo & "'"
                        Conn.Update_Insert_Delete_Data(strSQL_update, SqlConn)
                        Conn.CloseConnection(SqlConn)
                    End If
                Next
            End If
        Catch ex As Exception
            ' Cleanup runs before the exception is rethrown unchanged to the caller.
            Conn.CloseConnection(SqlConn)
            Throw
        End Try

    End Sub


    ''' <summary>
    ''' Makes one pass over every file in the receive folder, using pathrecv with any '*.xml'
    ''' pattern removed as the directory. XML files are sorted by their root path into pre-manifest
    ''' responses (action P) and cancel responses (action C), and TXT files are parsed as error
    ''' reports. Files that are handled are deleted. XML files with another root or with a doc type
    ''' other than IBL stay in the folder, and so do files with other extensions.
    ''' </summary>
    Private Function reciev()
        Dim fileNbr As Short
        Dim DocType As String
        Dim RegisterNo As String = ""
        Dim fileName, fileType As String
        Dim TimeTrans As String = ""
        Dim wFilename As String = ""
        Dim objWriteFile As Cls_WriteFile = New Cls_WriteFile
        Dim DateTimeTrans As String = "", DD_T As String = ""
        Dim MM_T As String = "", YY_T As String = "", HH_T As String = ""
        Dim MI_T As String = "", SS_T As String = "", MsgDate As String = ""
        Dim MsgTime As String = "", ActionCode As String = ""
        Dim fileNames() As String = Directory.GetFiles(pathrecv.Replace("*.xml", ""), "*.*")
        For Each fileName In fileNames
            If Not Trim(fileName) = "" Then
                ' LastIndexOf is 0-based and Mid is 1-based, so adding 2 starts just past the dot.
                ' For C:\in\a.xml the dot is at index 7, and Mid from 9 gives xml.
                fileType = Mid(fileName, fileName.LastIndexOf(".") + 2)
                If UCase(fileType) = "XML" Then
                    Dim xmlRecive As New XmlDocument
                    DocType = ""
                    ' With no resolver, Load does not fetch external DTDs or entities. There is no
                    ' handler around Load, so a malformed file ends the pass with an exception to
                    ' the caller.
                    xmlRecive.XmlResolver = Nothing
                    xmlRecive.Load(fileName)
                    Dim dataresP As XmlNodeList
                    Dim dataresC As XmlNodeList
                    dataresP = xmlRecive.SelectNodes("/ResponsePreManifest/MessageHeader")
                    If dataresP.Count > 0 Then 'Is XML Response Loading List
                        ActionCode = "P"
                        For Each nodeHead As XmlNode In dataresP
                            ' If there are several headers, the ReferenceNo of the last one is
                            ' kept.
                            RegisterNo = nodeHead("ReferenceNo").InnerText
                            Dim dataresDetail As XmlNodeList
                            ' The path is absolute, so each header iteration reads every
                            ' MessageInfo node in the document, and the values of the last node
                            ' win.
                            dataresDetail = xmlRecive.SelectNodes("/ResponsePreManifest/MessageHeader/MessageInfo")
                            If dataresDetail.Count > 0 Then
                                For Each node As XmlNode In dataresDetail
                                    DocType = node("DocumentType").InnerText
                                    DateTimeTrans = node("DateTransmit").InnerText
                                    ' The fixed positions assume DateTransmit laid out as
                                    ' yyyy-MM-dd and TimeTransmit as a full date-time, as in
                                    ' yyyy-MM-ddTHH:mm:ss. MsgTime is rebuilt as dd/MM/yyyy
                                    ' HH:mm:ss, and shorter strings give empty parts rather than
                                    ' an error.
                                    DD_T = Mid(DateTimeTrans, 9, 2) : MM_T = Mid(DateTimeTrans, 6, 2) : YY_T = Mid(DateTimeTrans, 1, 4)
                                    TimeTrans = node("TimeTransmit").InnerText
                                    HH_T = Mid(TimeTrans, 12, 2) : MI_T = Mid(TimeTrans, 15, 2) : SS_T = Mid(TimeTrans, 18, 2)
                                    MsgTime = DD_T & "/" & MM_T & "/" & YY_T & " " & HH_T & ":" & MI_T & ":" & SS_T
                                Next
                            End If
                        Next
                    Else
                        dataresC = xmlRecive.SelectNodes("/ResponseCancelPreManifest/MessageHeader")
                        If dataresC.Count > 0 Then 'Is XML Response Cancel Loading List
                            ActionCode = "C"
                            For Each nodeHead As XmlNode In dataresC
                                RegisterNo = nodeHead("ReferenceNo").InnerText
                                Dim dataresDetail As XmlNodeList
                                ' The cancel root is read the same way as the pre-manifest branch,
                                ' and again the last MessageInfo node wins.
                                dataresDetail = xmlRecive.SelectNodes("/ResponseCancelPreManifest/MessageHeader/MessageInfo")
                                If dataresDetail.Count > 0 Then
                                    For Each node As XmlNode In dataresDetail
                                        DocType = node("DocumentType").InnerText
                                        DateTimeTrans = node("DateTransmit").InnerText
                                        DD_T = Mid(DateTimeTrans, 9, 2) : MM_T = Mid(DateTimeTrans, 6, 2) : YY_T = Mid(DateTimeTrans, 1, 4)
                                        TimeTrans = node("TimeTransmit").InnerText
                                        HH_T = Mid(TimeTrans, 12, 2) : MI_T = Mid(TimeTrans, 15, 2) : SS_T = Mid(TimeTrans, 18, 2)
                                        MsgTime = DD_T & "/" & MM_T & "/" & YY_T & " " & HH_T & ":" & MI_T & ":" & SS_T
                                    Next
                                End If
                            Next
                        Else
                            DocType = ""
                            ActionCode = ""
                        End If
                    End If
                    ' A file with neither root, or with no MessageInfo, keeps DocType empty and is
                    ' neither listed nor deleted.
                    If DocType = "" Then

                    Else
                        ' Takes the text after the last backslash. The length requested is one
                        ' more than what remains, and Mid stops at the end of the string.
                        wFilename = Mid(fileName, fileName.LastIndexOf("\") + 2, Len(fileName) - fileName.LastIndexOf("\"))
                        If Trim(ActionCode) = "C" Then
                            If Trim(DocType) = "IBL" Then
                                ' Only cancel responses for IBL add an entry built from AnyData to
                                ' lst_response; pre-manifest IBL responses are deleted without
                                ' being listed.
                                wItem = New ListViewItem(AnyData)
                                lst_response.Items.Add(wItem)
                                FileClose(fileNbr)
                                Kill(fileName)
                            Else

                            End If
                        ElseIf Trim(ActionCode) = "P" Then
                            If Trim(DocType) = "IBL" Then

                                FileClose(fileNbr)
                                Kill(fileName)
                            End If
                        Else

                        End If
                    End If
                ElseIf UCase(fileType) = "TXT" Then
                    Dim V_errorID As String = ""
                    Dim V_referenceNo As String = ""
                    Dim V_ErrorType As String = ""
                    Dim V_Errordescription As String = ""
                    Dim V_ErrorDate As String = ""
                    Dim V_ErrorDesc As String = ""
                    wFilename = Mid(fileName, fileName.LastIndexOf("\") + 2, Len(fileName) - fileName.LastIndexOf("\"))
                    ' The file is read as plain text rather than as XML, so each tag is found by a
                    ' string search on each line.
                    If File.Exists(fileName) Then
                        fileNbr = FreeFile()
                        FileOpen(fileNbr, fileName, OpenMode.Input, OpenAccess.Read)
                        While Not EOF(fileNbr)
                            Dim strLine As String
                            Dim index1 As Integer
                            Dim index2 As Integer

                            strLine = LineInput(fileNbr)
                            ' The wrapper tags are removed first, so a line holding only a wrapper
                            ' becomes empty and matches no tag below. When a tag appears on
                            ' several lines, the last line read sets the value.
                            strLine = Trim(strLine.Replace("<ErrorMessage>", "").Replace("</ErrorMessage>", ""))
                            strLine = Trim(strLine.Replace("<DocumentDetails>", "").Replace("</DocumentDetails>", ""))

                            If strLine.IndexOf("<TransactionNo>") <> -1 AndAlso strLine.IndexOf("</TransactionNo>") <> -1 Then
                                ' Each tag is read only when it opens and closes on the same line.
                                ' IndexOf is 0-based and Mid is 1-based, so tag length plus one is
                                ' the first value character. For
                                ' "<ReferenceNo>AB12</ReferenceNo>", index1 = 14 and index2 = 18,
                                ' so Mid returns 4 characters, "AB12". The same rule holds for
                                ' every tag below. A tag with no closing tag on the same line is
                                ' skipped.
                                index1 = strLine.IndexOf("<TransactionNo>") + 16
                                index2 = strLine.IndexOf("</TransactionNo>") + 1
                                V_errorID = Mid(strLine, index1, index2 - index1)
                            End If
                            If strLine.IndexOf("<ReferenceNo>") <> -1 AndAlso strLine.IndexOf("</ReferenceNo>") <> -1 Then
                                index1 = strLine.IndexOf("<ReferenceNo>") + 14
                                index2 = strLine.IndexOf("</ReferenceNo>") + 1
                                V_referenceNo = Mid(strLine, index1, index2 - index1)
                            End If
                            If strLine.IndexOf("<ErroType>") <> -1 AndAlso strLine.IndexOf("</ErroType>") <> -1 Then
                                index1 = strLine.IndexOf("<ErroType>") + 11
                                index2 = strLine.IndexOf("</ErroType>") + 1
                                V_ErrorType = Mid(strLine, index1, index2 - index1)
                            End If
                            If strLine.IndexOf("<ErrorItems>") <> -1 AndAlso strLine.IndexOf("</ErrorItems>") <> -1 Then
                                index1 = strLine.IndexOf("<ErrorItems>") + 13
                                index2 = strLine.IndexOf("</ErrorItems>") + 1
                                V_Errordescription = Mid(strLine, index1, index2 - index1)
                            End If
                            If strLine.IndexOf("<ErrorDate>") <> -1 AndAlso strLine.IndexOf("</ErrorDate>") <> -1 Then
                                index1 = strLine.IndexOf("<ErrorDate>") + 12
                                index2 = strLine.IndexOf("</ErrorDate>") + 1
                                V_ErrorDate = Mid(strLine, index1, index2 - index1)

                                ' ErrorDate is cut at the same fixed positions as DateTransmit but
                                ' reassembled as yyyy-MM-dd HH:mm:ss.
                                DD_T = Mid(V_ErrorDate, 9, 2) : MM_T = Mid(V_ErrorDate, 6, 2) : YY_T = Mid(V_ErrorDate, 1, 4)
                                HH_T = Mid(V_ErrorDate, 12, 2) : MI_T = Mid(V_ErrorDate, 15, 2) : SS_T = Mid(V_ErrorDate, 18, 2)
                                MsgTime = YY_T & "-" & MM_T & "-" & DD_T & " " & HH_T & ":" & MI_T & ":" & SS_T
                            End If
                            If strLine.IndexOf("<ErrorDescription>") <> -1 AndAlso strLine.IndexOf("</ErrorDescription>") <> -1 Then
                                index1 = strLine.IndexOf("<ErrorDescription>") + 19
                                index2 = strLine.IndexOf("</ErrorDescription>") + 1
                                V_ErrorDesc = Mid(strLine, index1, index2 - index1)
                            End If
                        End While
                        ' The warning box appears only when the connection opens without an
                        ' exception. A failure to open is swallowed, and the file is still deleted
                        ' below.
                        Try
                            SqlConn = Conn.OpenConnection("")
                            Conn.CloseConnection(SqlConn)
                            MessageBox.Show("Response Error Schema Please Check By Error Schema Page.", "Warning!!!")
                        Catch ex As Exception
                            Conn.CloseConnection(SqlConn)
                        End Try
                    End If
                    ' These lines run after the read loop, so each TXT file is removed once it has
                    ' been parsed.
                    FileClose(fileNbr)
                    Kill(fileName)
                End If

            End If
        Next
    End Function

    ''' <summary>
    ''' Starts the program at ProcessPath in a normal window and blocks the calling thread until it
    ''' exits, so on the UI thread the form does not respond in the meantime. A failure to start or
    ''' to wait shows a message naming the path instead of throwing.
    ''' </summary>
    Public Sub ShellandWait(ByVal ProcessPath As String)
        Try
            Dim shellProcess As New Process
            shellProcess.StartInfo.FileName = ProcessPath
            shellProcess.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            shellProcess.Start()
            shellProcess.WaitForExit()
            shellProcess.Close()
        Catch
            MessageBox.Show("Could not start process " + ProcessPath, "Error")
        End Try
    End Sub

    Private Sub btn_close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sets c_lineAudilog from one of two sources chosen by sAudiFlag. For F or empty it counts the
    ''' lines of today's file, named pathaudilog plus yyyyMMdd plus .log, and a missing file leaves
    ''' 0. Otherwise it reads the highest tblAudilog ID for the mailbox prefix, using 0 for no rows,
    ''' a null maximum or any error in the query.
    ''' </summary>
    Private Sub countlineAuditlog()
        Dim rFile As Short
        c_lineAudilog = 0
        Dim irec As Integer = 0
        Dim chk As String = ""
        Dim strLine, flname As String
        If sAudiFlag = "F" Or sAudiFlag = "" Then
            Try
                flname = pathaudilog & Today.ToString("yyyyMMdd") & ".log"
                If File.Exists(flname) Then
                    rFile = FreeFile()
                    FileOpen(rFile, flname, OpenMode.Input, OpenAccess.Read)
                    ' Each LineInput call consumes one line, so a file of 120 lines gives a count
                    ' of 120.
                    While Not EOF(rFile)
                        strLine = LineInput(rFile)
                        c_lineAudilog = c_lineAudilog + 1
                    End While
                    FileClose(rFile)
                End If
            Catch ex As Exception
                ' A read error closes the handle and shows the full exception text; the count
                ' reached so far is kept.
                FileClose(rFile)
                MsgBox(ex.ToString)
            End Try
        Else
            SqlConn2 = Conn.OpenConnection(strConAudi)
            Dim strSqlAudit As String
            Dim strmailBox As String = ""
            Dim tb_Audilog As New DataSet
            Dim ds_mailBox As New DataSet
            ' This lookup runs on SqlConn rather than on the audit connection just opened, and it
            ' sits outside the Try, so its failure propagates. With several active MMAN rows the
            ' last prefix read is used, and with none the mailbox is empty.
            strSqlAudit = "Select * from reference_no where active_status = 'Y' and doc_code = 'MMAN'"
            ds_mailBox = Conn.SelectDataset(strSqlAudit, "reference_no", SqlConn)
            Dim dt_mailBox As DataTable = ds_mailBox.Tables("reference_no")
            For Each dr In dt_mailBox.Rows
                strmailBox = dr("prefix").ToString
            Next
            Try
                strSqlAudit = "Select Max(ID) as maxrow From tblAudilog Where MailBox = '" & Replace(strmailBox, "'", "''") & "'"
                tb_Audilog = Conn.SelectDataset(strSqlAudit, "tblAudilog", SqlConn2)
                Dim dt As DataTable = tb_Audilog.Tables("tblAudilog")
                For Each dr2 In dt.Rows
                    If IsDBNull(dr2("maxrow")) Or dr2("maxrow").ToString = "" Then
                        c_lineAudilog = 0
                    Else
                        ' The maximum is assigned through its string form, relying on VB
                        ' conversion to the type of the counter.
                        c_lineAudilog = dr2("maxrow").ToString
                    End If
                Next
            Catch ex As Exception
                c_lineAudilog = 0
            End Try
            ' Both connections are closed whatever the query returned.
            Conn.CloseConnection(SqlConn)
            Conn.CloseConnection(SqlConn2)
        End If
    End Sub
End Class
