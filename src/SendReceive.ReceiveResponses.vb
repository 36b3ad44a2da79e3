' Scans two customs response folders in turn, records each response in the database and then
' clears it from the inbound folder. receive walks every file in the folder. XML files are loaded
' into a DataSet and passed to SetResponseFromXML, which chooses a handler by which named table
' the document holds and by its MessageType, then moves the file into a Back subfolder. Text files
' are read as error messages: their tagged fields go into err_msg, and the matching sent record
' with status 'S' is set to 'E' by a keyword in the file name. A file leaves the folder only when
' its processing succeeds; failed or unrecognised files stay and are read again on the next call.
Imports System.IO
Imports System.Data.OleDb
Imports System.Xml

Partial Public Class SendReceive
    Inherits System.Windows.Forms.Form

#Region "---- Receive XML Response From Customs ----"
    ''' <summary>
    ''' Has no return value; its results are database rows, files moved or deleted, and one modal
    ''' message box for each text file handled.
    ''' </summary>
    Private Sub receive()
        ' File number from FreeFile, used by the Input-mode reads of a text response; it is closed
        ' on every path out of the database step.
        Dim fileNo As Short

        Dim fc() As String
        ' Date parts cut from ErrorDate; only g_receivedate, which is reset for each text file,
        ' reaches the database.
        Dim g_day = ""
        Dim g_month = ""
        Dim g_year = ""
        Dim g_Hour = ""
        Dim g_min = ""
        Dim g_second = ""
        Dim g_receivedate = ""
        Dim tmpsql As String = ""

        Dim fileNameBack As String = ""
        Dim filereceive As String = ""

        Dim fDoc As String = ""
        Dim adr As String
        Dim sqlupt As String

        Dim i As Integer = 1
        ' Two passes: pathrecv is read after each path call, so pass one scans the folder
        ' NormalPath leaves in it and pass two the folder ApplicantPath leaves.
        For i = 1 To 2
            If i = 1 Then
                Call NormalPath()
            ElseIf i = 2 Then
                Call ApplicantPath()
            End If

            ' pathrecv holds a folder plus a "*.xml" pattern; removing the pattern gives the
            ' folder, e.g. "...\In\*.xml" becomes "...\In\Back\". The folder part must end with a
            ' separator for Back to be a subfolder.
            fileNameBack = pathrecv.Replace("*.xml", "") & "Back\"

            If Not System.IO.Directory.Exists(fileNameBack) Then
                MkDir(fileNameBack)
            End If

            ' Every file is listed, not only XML. GetFiles with a pattern searches the top folder
            ' only, so files already moved into Back are not picked up again.
            fc = System.IO.Directory.GetFiles(pathrecv.Replace("*.xml", ""), "*.*")
            For Each adr In fc
                If Not Trim(adr) = "" Then

                    ' LastIndexOf is zero-based and Mid is one-based, so +2 starts just after the
                    ' dot: for "...\A.xml" ending at index 4, Mid starts at 6 and gives "xml". A
                    ' name with no dot yields the whole path, which matches neither branch.
                    Dim chtype As String = Mid(adr, adr.LastIndexOf(".") + 2)
                    ' The bare name, whichever separator the folder listing put before it.
                    Dim fileName As String = System.IO.Path.GetFileName(adr)

                    ' Full destination in Back for this file; used only by the XML branch.
                    filereceive = fileNameBack & fileName

                    ' Extensions are compared case-insensitively; files other than XML and TXT are
                    ' skipped and stay in the folder.
                    If UCase(chtype) = "XML" Then
                        Dim ds As New DataSet
                        ds.ReadXml(adr, System.Data.XmlReadMode.Auto)

                        ' An XML file whose first table is empty is left untouched and is read
                        ' again on the next scan.
                        If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                            Call SetResponseFromXML(ds, adr, fileName, filereceive)
                        End If
                    ElseIf UCase(chtype) = "TXT" Then
                        Dim clmsg As String
                        Dim TRANSACTION_NO As String = ""
                        Dim REFERENCE_NO As String = ""
                        Dim ERROR_TYPE As String = ""
                        Dim ERROR_ITEM As String = ""
                        Dim ERROR_DATE As String = ""
                        Dim ERROR_DESC As String = ""
                        Dim ilocate, ilen As Integer
                        ' Cleared for each text file so a file without ErrorDate inserts an empty
                        ' date rather than the previous file's date.
                        g_receivedate = ""

                        ' File name after the last backslash; the length runs one past the end,
                        ' which Mid clips. The keyword tests further down are made against this
                        ' name.
                        fDoc = Mid(adr, adr.LastIndexOf("\") + 2, Len(adr) - (adr.LastIndexOf("\")))

                        If System.IO.File.Exists(adr) = True Then
                            fileNo = FreeFile()
                            FileOpen(fileNo, adr, OpenMode.Input, OpenAccess.Read)

                            ' Each tag is found only when its opening and closing forms are on the
                            ' same line. A tag seen again on a later line overwrites the earlier
                            ' value, and a tag never seen stays an empty string.
                            Do While Not EOF(fileNo)
                                clmsg = LineInput(fileNo)
                                ' Wrapper tags are removed so a line holding only a wrapper
                                ' becomes empty and matches no field test.
                                clmsg = Trim(clmsg.Replace("<ErrorMessage>", "").Replace("</ErrorMessage>", ""))
                                clmsg = Trim(clmsg.Replace("<DocumentDetails>", "").Replace("</DocumentDetails>", ""))

                                If Not clmsg.IndexOf("<TransactionNo>") = -1 AndAlso Not clmsg.IndexOf("</TransactionNo>") = -1 Then
                                    ' The offset is the opening tag's length plus one: IndexOf is
                                    ' zero-based and Mid is one-based. For
                                    ' "<TransactionNo>ABC</TransactionNo>", ilocate = 0+16 = 16
                                    ' and ilen = 18+1 = 19, so Mid(clmsg,16,3) = "ABC". Each later
                                    ' tag uses its own length plus one, so a renamed tag needs a
                                    ' new offset.
                                    ilocate = clmsg.IndexOf("<TransactionNo>") + 16
                                    ilen = clmsg.IndexOf("</TransactionNo>") + 1
                                    TRANSACTION_NO = Mid(clmsg, ilocate, ilen - ilocate)
                                End If

                                If Not clmsg.IndexOf("<ReferenceNo>") = -1 AndAlso Not clmsg.IndexOf("</ReferenceNo>") = -1 Then
                                    ilocate = clmsg.IndexOf("<ReferenceNo>") + 14
                                    ilen = clmsg.IndexOf("</ReferenceNo>") + 1
                                    REFERENCE_NO = Mid(clmsg, ilocate, ilen - ilocate)
                                End If

                                If Not clmsg.IndexOf("<ErroType>") = -1 AndAlso Not clmsg.IndexOf("</ErroType>") = -1 Then
                                    ilocate = clmsg.IndexOf("<ErroType>") + 11
                                    ilen = clmsg.IndexOf("</ErroType>") + 1
                                    ERROR_TYPE = Mid(clmsg, ilocate, ilen - ilocate)
                                End If

                                If Not clmsg.IndexOf("<ErrorItems>") = -1 AndAlso Not clmsg.IndexOf("</ErrorItems>") = -1 Then
                                    ilocate = clmsg.IndexOf("<ErrorItems>") + 13
                                    ilen = clmsg.IndexOf("</ErrorItems>") + 1
                                    ERROR_ITEM = Mid(clmsg, ilocate, ilen - ilocate)
                                End If

                                If Not clmsg.IndexOf("<ErrorDate>") = -1 AndAlso Not clmsg.IndexOf("</ErrorDate>") = -1 Then
                                    ilocate = clmsg.IndexOf("<ErrorDate>") + 12
                                    ilen = clmsg.IndexOf("</ErrorDate>") + 1
                                    ERROR_DATE = Mid(clmsg, ilocate, ilen - ilocate)
                                    ' Fixed positions assume a "yyyy-MM-ddTHH:mm:ss" layout. The
                                    ' character at position 11 is ignored, and the parts are
                                    ' rebuilt as "yyyy-MM-dd HH:mm:ss".
                                    g_day = Mid(ERROR_DATE, 9, 2)
                                    g_month = Mid(ERROR_DATE, 6, 2)
                                    g_year = Mid(ERROR_DATE, 1, 4)
                                    g_Hour = Mid(ERROR_DATE, 12, 2)
                                    g_min = Mid(ERROR_DATE, 15, 2)
                                    g_second = Mid(ERROR_DATE, 18, 2)
                                    g_receivedate = g_year & "-" & g_month & "-" & g_day & " " & g_Hour & ":" & g_min & ":" & g_second
                                End If

                                If Not clmsg.IndexOf("<ErrorDescription>") = -1 AndAlso Not clmsg.IndexOf("</ErrorDescription>") = -1 Then
                                    ilocate = clmsg.IndexOf("<ErrorDescription>") + 19
                                    ilen = clmsg.IndexOf("</ErrorDescription>") + 1
                                    ERROR_DESC = Mid(clmsg, ilocate, ilen - ilocate)
                                End If
                            Loop

                            ' Connection, insert and status update share one Try. Any failure
                            ' skips the Kill, so the text file stays for the next scan.
                            Try
                                SqlConn = Conn.OpenConnection("")

                                tmpsql = "Insert Into err_msg(Transaction_No,Reference_No,Error_Type,Error_Item,ErrorDate,Error_Description)"
                                ' Each value has its single quotes doubled before being placed
                                ' inside a quoted SQL literal.
                                tmpsql = tmpsql & "Values('" & TRANSACTION_NO.Replace("'", "''") & "','" & REFERENCE_NO.Replace("'", "''") & "','" & ERROR_TYPE.Replace("'", "''") & "','" & ERROR_ITEM.Replace("'", "''") & "','" & g_receivedate.Replace("'", "''") & "','" & ERROR_DESC.Replace("'", "''") & "')"
                                Conn.Update_Insert_Delete_Data(tmpsql, SqlConn)

                                ' Keywords are tested in this order with case-sensitive matching,
                                ' and the first hit wins. Each update changes only rows still
                                ' marked 'S', so a response that is processed again changes
                                ' nothing further.
                                If InStr(fDoc, "VSED", Microsoft.VisualBasic.CompareMethod.Binary) > 0 Then
                                    sqlupt = "Update cusrep_det_edi set flag_accept = 'E' Where Reference_No = '" & Trim(REFERENCE_NO).Replace("'", "''") & "' and flag_accept = 'S'"
                                    Conn.Update_Insert_Delete_Data(sqlupt, SqlConn)
                                ElseIf InStr(fDoc, "SAOPER", Microsoft.VisualBasic.CompareMethod.Binary) > 0 Then '---- Bkk Exp ----
                                    sqlupt = "Update mman_bl_edi set label_status = 'E' Where Reference_No = '" & Trim(REFERENCE_NO).Replace("'", "''") & "' and label_status = 'S'"
                                    Conn.Update_Insert_Delete_Data(sqlupt, SqlConn)
                                ElseIf InStr(fDoc, "MMAN", Microsoft.VisualBasic.CompareMethod.Binary) > 0 Then '---- Bkk Imp ----
                                    sqlupt = "Update hman_bl_edi set label_status = 'E' Where Reference_No = '" & Trim(REFERENCE_NO).Replace("'", "''") & "' and label_status = 'S'"
                                    Conn.Update_Insert_Delete_Data(sqlupt, SqlConn)
                                ElseIf InStr(fDoc, "CLIS", Microsoft.VisualBasic.CompareMethod.Binary) > 0 Then '---- Baplie ----
                                    sqlupt = "Update baplie_bl_edi set label_status = 'E' Where Reference_No = '" & Trim(REFERENCE_NO).Replace("'", "''") & "' and label_status = 'S'"
                                    Conn.Update_Insert_Delete_Data(sqlupt, SqlConn)
                                ElseIf InStr(fDoc, "CANMAN", Microsoft.VisualBasic.CompareMethod.Binary) > 0 Then '---- Cancel ----
                                    sqlupt = "Update cancel_edi set status_send = 'E' Where Reference_No = '" & Trim(REFERENCE_NO).Replace("'", "''") & "' and status_send = 'S'"
                                    Conn.Update_Insert_Delete_Data(sqlupt, SqlConn)
                                ElseIf InStr(fDoc, "TSHIP", Microsoft.VisualBasic.CompareMethod.Binary) > 0 Then '---- Transhipment ----
                                    ' The transhipment and transit tables key on ReferenceNo, not
                                    ' Reference_No as the tables above do.
                                    sqlupt = "Update tship_bl_edi set label_status = 'E' Where ReferenceNo = '" & Trim(REFERENCE_NO).Replace("'", "''") & "' and label_status = 'S'"
                                    Conn.Update_Insert_Delete_Data(sqlupt, SqlConn)
                                ElseIf InStr(fDoc, "TGDS", Microsoft.VisualBasic.CompareMethod.Binary) > 0 Then '---- Transit ----
                                    sqlupt = "Update tgds_bl_edi set label_status = 'E' Where ReferenceNo = '" & Trim(REFERENCE_NO).Replace("'", "''") & "' and label_status = 'S'"
                                    Conn.Update_Insert_Delete_Data(sqlupt, SqlConn)
                                End If

                                ' The connection and the file are closed before Kill, so the file
                                ' is not held open when it is deleted.
                                Conn.CloseConnection(SqlConn)
                                FileClose(fileNo)
                                Kill(adr)
                                ' MessageBox.Show is modal, so the scan waits here until the user
                                ' dismisses the box for each text file.
                                MessageBox.Show("Response Error Schema Please Check By Error Schema Page.", "Warning!!!")
                            Catch ex As Exception
                                FileClose(fileNo)
                                Conn.CloseConnection(SqlConn)
                            End Try
                        End If

                        ' The text file is deleted only after the database steps succeed; otherwise
                        ' it stays for the next scan. Error files are never copied to the Back folder.
                        FileClose(fileNo)
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' rcvfileName is the inbound path and fileNameBack the full destination in Back. Tables are
    ''' checked in a fixed order and only the first one present is handled. Every branch except
    ''' GoodsAudit needs a DocumentControl table with at least one row, and those row reads sit
    ''' outside the Try blocks.
    ''' </summary>
    Private Sub SetResponseFromXML(ByVal ds As DataSet, ByVal rcvfileName As String, ByVal fileName As String, ByVal fileNameBack As String)
        Dim dt_Header As New DataTable
        dt_Header = ds.Tables("ManifestReject")

        If Not IsNothing(dt_Header) Then
            Dim dt_ControlForm As New DataTable
            dt_ControlForm = ds.Tables("DocumentControl")
            ' Only the first DocumentControl row is read; its MessageType decides whether the
            ' reject handler runs.
            Dim dr_ControlForm As DataRow = dt_ControlForm.Rows(0)
            Dim fDoc As String = dr_ControlForm("MessageType").ToString

            ' Accepts five reject codes, each bare or with one of five site suffixes (thirty
            ' values). Any other code leaves the file in place.
            If fDoc = "VSER" Or fDoc = "MMAR" Or fDoc = "SAOR" Or fDoc = "CLSR" Or fDoc = "CAMR" Or _
               fDoc = "VSER_BKK" Or fDoc = "MMAR_BKK" Or fDoc = "SAOR_BKK" Or fDoc = "CLSR_BKK" Or fDoc = "CAMR_BKK" Or _
               fDoc = "VSER_LCB" Or fDoc = "MMAR_LCB" Or fDoc = "SAOR_LCB" Or fDoc = "CLSR_LCB" Or fDoc = "CAMR_LCB" Or _
               fDoc = "VSER_MD" Or fDoc = "MMAR_MD" Or fDoc = "SAOR_MD" Or fDoc = "CLSR_MD" Or fDoc = "CAMR_MD" Or _
               fDoc = "VSER_OPS" Or fDoc = "MMAR_OPS" Or fDoc = "SAOR_OPS" Or fDoc = "CLSR_OPS" Or fDoc = "CAMR_OPS" Or _
               fDoc = "VSER_B2B" Or fDoc = "MMAR_B2B" Or fDoc = "SAOR_B2B" Or fDoc = "CLSR_B2B" Or fDoc = "CAMR_B2B" Then
                ' The handler runs before the copy, and the delete comes last. An exception at any
                ' step is swallowed, so the original stays in the inbound folder. If only the
                ' delete fails, a copy is already in Back.
                Try
                    Call SetDataFromXMLReject(ds, fileName)
                    FileCopy(rcvfileName, fileNameBack)
                    Kill(rcvfileName)
                Catch ex As Exception
                End Try
            End If

        ElseIf Not IsNothing(ds.Tables("ManifestAccept")) Then
            Dim dt_ControlForm As New DataTable
            dt_ControlForm = ds.Tables("DocumentControl")
            Dim dr_ControlForm As DataRow = dt_ControlForm.Rows(0)
            Dim fDoc As String = dr_ControlForm("MessageType").ToString

            ' Same pattern as the reject list, using the accept codes.
            If fDoc = "VSEA" Or fDoc = "MMAA" Or fDoc = "SAOA" Or fDoc = "CLSA" Or fDoc = "CAMA" Or _
               fDoc = "VSEA_BKK" Or fDoc = "MMAA_BKK" Or fDoc = "SAOA_BKK" Or fDoc = "CLSA_BKK" Or fDoc = "CAMA_BKK" Or _
               fDoc = "VSEA_LCB" Or fDoc = "MMAA_LCB" Or fDoc = "SAOA_LCB" Or fDoc = "CLSA_LCB" Or fDoc = "CAMA_LCB" Or _
               fDoc = "VSEA_MD" Or fDoc = "MMAA_MD" Or fDoc = "SAOA_MD" Or fDoc = "CLSA_MD" Or fDoc = "CAMA_MD" Or _
               fDoc = "VSEA_OPS" Or fDoc = "MMAA_OPS" Or fDoc = "SAOA_OPS" Or fDoc = "CLSA_OPS" Or fDoc = "CAMA_OPS" Or _
               fDoc = "VSEA_B2B" Or fDoc = "MMAA_B2B" Or fDoc = "SAOA_B2B" Or fDoc = "CLSA_B2B" Or fDoc = "CAMA_B2B" Then
                Try
                    Call SetDataFromXMLAccept(ds, fileName)
                    FileCopy(rcvfileName, fileNameBack)
                    Kill(rcvfileName)
                Catch ex As Exception
                End Try
            End If

        ElseIf Not IsNothing(ds.Tables("TranshipmentTransitEntryReject")) Then
            Dim dt_ControlForm As New DataTable
            dt_ControlForm = ds.Tables("DocumentControl")
            Dim dr_ControlForm As DataRow = dt_ControlForm.Rows(0)
            Dim fDoc As String = dr_ControlForm("MessageType").ToString

            ' Two codes are accepted for a transhipment reject.
            If fDoc = "TSMR" Or fDoc = "TSME" Then
                Try
                    Call SetDataFromXMLTranshipReject(ds, fileName)
                    FileCopy(rcvfileName, fileNameBack)
                    Kill(rcvfileName)
                Catch ex As Exception
                End Try
            End If

        ElseIf Not IsNothing(ds.Tables("TranshipmentTransitEntryAccept")) Then
            Dim dt_ControlForm As New DataTable
            dt_ControlForm = ds.Tables("DocumentControl")
            Dim dr_ControlForm As DataRow = dt_ControlForm.Rows(0)
            Dim fDoc As String = dr_ControlForm("MessageType").ToString

            If fDoc = "TSMA" Then
                Try
                    Call SetDataFromXMLTranshipAccept(ds, fileName)
                    FileCopy(rcvfileName, fileNameBack)
                    Kill(rcvfileName)
                Catch ex As Exception
                End Try
            End If

        ElseIf Not IsNothing(ds.Tables("TransitionControlReject")) Then
            Dim dt_ControlForm As New DataTable
            dt_ControlForm = ds.Tables("DocumentControl")
            Dim dr_ControlForm As DataRow = dt_ControlForm.Rows(0)
            Dim fDoc As String = dr_ControlForm("MessageType").ToString

            ' Two codes are accepted for a transit reject.
            If fDoc = "GDSR" Or fDoc = "GDSE" Then
                Try
                    Call SetDataFromXMLTransitReject(ds, fileName)
                    FileCopy(rcvfileName, fileNameBack)
                    Kill(rcvfileName)
                Catch ex As Exception
                End Try
            End If

        ElseIf Not IsNothing(ds.Tables("TransitionControlAccept")) Then
            Dim dt_ControlForm As New DataTable
            dt_ControlForm = ds.Tables("DocumentControl")
            Dim dr_ControlForm As DataRow = dt_ControlForm.Rows(0)
            Dim fDoc As String = dr_ControlForm("MessageType").ToString

            If fDoc = "GDSA" Then
                Try
                    Call SetDataFromXMLTransitAccept(ds, fileName)
                    FileCopy(rcvfileName, fileNameBack)
                    Kill(rcvfileName)
                Catch ex As Exception
                End Try
            End If

        ElseIf Not IsNothing(ds.Tables("GoodsAudit")) Then
            ' This branch checks the first GoodsAudit row's Message text instead of the
            ' MessageType.
            Dim dtformagency As New DataTable
            Dim dt_goodsaudit As New DataTable

            dtformagency = ds.Tables("DocumentControl")
            dt_goodsaudit = ds.Tables("GoodsAudit")

            Dim dr_goodsaudit As DataRow = dt_goodsaudit.Rows(0)
            Dim msg As String = dr_goodsaudit("Message").ToString

            ' The comparison ignores case because the message is upper-cased. Any other message
            ' leaves the file in the inbound folder.
            If UCase(msg) = "TRANSIT DECLARATION ALREADY CHECKED" Or UCase(msg) = "TRANSHIPMENT DECLARATION ALREADY CHECKED" Then
                Try
                    Call SetDataFromXMLTransitAudit(ds, fileName)
                    FileCopy(rcvfileName, fileNameBack)
                    Kill(rcvfileName)
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

#End Region

End Class
