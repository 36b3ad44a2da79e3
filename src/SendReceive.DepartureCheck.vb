' Reads a fixed-width EDI text file line by line and, depending on the document kind in scase,
' sets the form's cbPAT, cbLCB, cbMD and chkPPort check boxes and may clear cbPPORT's text. Each
' line's record type is recognised only by its exact length, and fields are cut out by 1-based Mid
' positions. Header records give a reference number that is looked up in a matching EDI table to
' get the processing indicator and to learn whether any berth starts with KSSP. Later detail lines
' in the same file reuse that indicator and the exit_CP35 flag, so a header must come before its
' details. Each lookup opens and closes its own connection, and any exception closes the file and
' connection and shows the error text.
Imports System.IO
Imports System.Data
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared


Partial Public Class SendReceive
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' scase picks the record layouts ("VSED", "SAOPER", "MMAN", "CLIS", "CANMAN", "CANMANTS"). Any
    ''' other value reads the file but changes nothing, and a missing file is skipped without a
    ''' message.
    ''' </summary>
    Private Sub CheckDeparture(ByVal filename As String, ByVal scase As String)
        Dim intFile As Short
        Dim tside As String
        Dim processing As String
        Dim pdata As String
        Dim strRecord As String
        ' tside, processing and pdata live outside the loop and are reset only here, so a value
        ' read from one line carries into later lines until it is overwritten; detail records
        ' depend on this.
        tside = ""
        pdata = ""
        processing = ""
        Dim exit_CP35 As Boolean
        Dim pvessel As String
        Dim rows As Integer
        Dim tref As String
        Dim psql As String
        Try
            If File.Exists(filename) Then
                ' FreeFile returns an unused file number for the legacy VB file functions,
                ' narrowed here to Short.
                intFile = CShort(FreeFile())
                FileOpen(intFile, filename, OpenMode.Input, OpenAccess.Read)
                exit_CP35 = False
                Do While Not EOF(intFile)
                    ' Only these four are reset per line; processing, tside, pdata and exit_CP35
                    ' keep their values across lines.
                    tref = ""
                    pvessel = ""
                    psql = ""
                    rows = 0

                    ' LineInput drops the line terminator, so the Len tests below count only the
                    ' record's own characters.
                    strRecord = LineInput(intFile)
                    If scase = "VSED" Then
                        ' A 299-character line holds the reference in chars 1–13 and the indicator
                        ' in chars 15–16. For example, "22" there makes a later 101-character
                        ' summary line uncheck and disable cbMD.
                        If Len(strRecord) = 299 Then
                            tref = Trim(Mid(strRecord, 1, 13))
                            processing = Trim(Mid(strRecord, 15, 2))
                        ElseIf Len(strRecord) = 101 Then    'VSED Content Summary
                            ' Side code comes from chars 1–5 and vessel from chars 55–59.
                            tside = Trim(Mid(strRecord, 1, 5))
                            pvessel = Trim(Mid(strRecord, 55, 5))
                            ' cbPAT and cbLCB are only set to True by side codes, never cleared by
                            ' them, so a box checked by one record stays checked unless a KSSP
                            ' case clears cbLCB.
                            If Trim(tside) = "THBKK" Then
                                cbPAT.Checked = True
                            ElseIf Trim(tside) = "THLCH" Then
                                cbLCB.Checked = True
                            End If
                            ' THPDB unchecks cbMD but leaves Enabled as it was, and it takes
                            ' precedence over indicator "22", which unchecks and disables the box.
                            ' Any other value checks and enables it.
                            If Trim(tside) = "THPDB" Then
                                cbMD.Checked = False
                            ElseIf processing = "22" Then
                                cbMD.Checked = False
                                cbMD.Enabled = False
                            Else
                                cbMD.Checked = True
                                cbMD.Enabled = True
                            End If
                            ' The match is a case-insensitive substring test, so "kssp1" matches.
                            ' A match overrides the THLCH check just above by unchecking cbLCB.
                            If InStr(UCase(pvessel), "KSSP") > 0 Then
                                chkPPort.Checked = True
                                cbLCB.Checked = False
                            Else
                                cbPPORT.Text = ""
                                chkPPort.Checked = False
                            End If
                        End If
                    ElseIf scase = "SAOPER" Then
                        ' In a 176-character SAOPER record the side code is at chars 137–141. The
                        ' indicator comes from mman_edi for this reference rather than from the
                        ' file.
                        If Len(strRecord) = 176 Then
                            tref = Trim(Mid(strRecord, 1, 13))
                            tside = Trim(Mid(strRecord, 137, 5))
                            If Trim(tside) = "THBKK" Then
                                cbPAT.Checked = True
                            ElseIf Trim(tside) = "THLCH" Then
                                cbLCB.Checked = True
                            End If
                            ' The connection is opened per record and closed after both queries;
                            ' if a query throws, the Catch block closes it.
                            modGParam.SqlConn = Conn.OpenConnection("")
                            ' Single quotes are doubled before the reference is joined into the
                            ' SQL literal, so O'B becomes 'O''B'.
                            ds = Conn.SelectDataset("Select processing_indicator from mman_edi Where reference_no = '" & Replace(tref, "'", "''") & "'", "SAOPER", SqlConn)
                            dt = ds.Tables("SAOPER")
                            ' With no matching row, processing keeps the value from an earlier
                            ' record. That value starts empty, which falls into the
                            ' check-and-enable branch.
                            If dt.Rows.Count > 0 Then
                                processing = dt.Rows.Item(0).Item("processing_indicator").ToString
                            End If
                            If Trim(tside) = "THPDB" Then
                                cbMD.Checked = False
                            ElseIf processing = "22" Then
                                cbMD.Checked = False
                                cbMD.Enabled = False
                            Else
                                cbMD.Checked = True
                                cbMD.Enabled = True
                            End If
                            psql = "Select * From mman_edi Where reference_no = '" & Replace(tref, "'", "''") & "' and berth_no Like 'KSSP%'"
                            ' Only the row count from SelectData is used, and any row with a KSSP
                            ' berth counts.
                            rows = Conn.SelectData(psql, "cntKSSP", SqlConn)
                            If rows > 0 Then
                                chkPPort.Checked = True
                                cbLCB.Checked = False
                            Else
                                cbPPORT.Text = ""
                                chkPPort.Checked = False
                            End If
                            Conn.CloseConnection(SqlConn)

                        ElseIf Len(strRecord) = 59 Then
                        End If
                    ElseIf scase = "MMAN" Then
                        ' The 171-character header takes exit_CP35 and the indicator from
                        ' hman_edi. Both are needed by the 4460-character export detail lines that
                        ' follow it.
                        If Len(strRecord) = 171 Then
                            exit_CP35 = False
                            '"Exclude foreign berthing, just check for exit CP35 <> Exit 2828
                            tref = Trim(Mid(strRecord, 1, 13))
                            psql = "Select * From hman_edi Where reference_no = '" & Replace(tref, "'", "''") & "' and berth_no Like 'KSSP%'"
                            modGParam.SqlConn = Conn.OpenConnection("")
                            rows = Conn.SelectData(psql, "cntKSSP", SqlConn)
                            If rows > 0 Then
                                chkPPort.Checked = True
                                exit_CP35 = True
                            Else
                                cbPPORT.Text = ""
                                chkPPort.Checked = False
                                exit_CP35 = False
                            End If
                            ds = Conn.SelectDataset("Select processing_indicator from hman_edi Where reference_no = '" & Replace(tref, "'", "''") & "'", "MMAN", SqlConn)
                            dt = ds.Tables("MMAN")
                            If dt.Rows.Count > 0 Then
                                processing = dt.Rows.Item(0).Item("processing_indicator").ToString
                            End If
                            Conn.CloseConnection(SqlConn)
                        ElseIf Len(strRecord) = 4460 Then       'Check Export Details
                            ' The side code position depends on the last header's indicator: chars
                            ' 36–40 for "22" and 41–45 for "23". For any other indicator, tside
                            ' keeps its previous value.
                            If processing = "22" Then
                                tside = Trim(Mid(strRecord, 36, 5))
                            ElseIf processing = "23" Then
                                tside = Trim(Mid(strRecord, 41, 5))
                            End If
                            ' pdata is chars 51–54 of the detail line.
                            pdata = Trim(Mid(strRecord, 51, 4))
                            If Trim(tside) = "THBKK" Then
                                cbPAT.Checked = True
                            ElseIf Trim(tside) = "THLCH" Then
                                ' If the header found a KSSP berth, a THLCH side does not check
                                ' cbLCB.
                                If exit_CP35 = False Then
                                    cbLCB.Checked = True
                                End If
                            End If

                            If Trim(tside) = "THPDB" Then
                                cbMD.Checked = False
                            ElseIf processing = "22" Then
                                cbMD.Checked = False
                                cbMD.Enabled = False
                            Else
                                cbMD.Checked = True
                                cbMD.Enabled = True
                            End If

                            ' "2828" acts like a KSSP berth and sets exit_CP35, so later THLCH
                            ' lines in the file leave cbLCB alone. For example, a detail line with
                            ' pdata "2828" followed by one with side THLCH leaves cbLCB unchecked.
                            If Trim(pdata) = "2828" Then
                                chkPPort.Checked = True
                                exit_CP35 = True
                                cbLCB.Checked = False
                            End If
                        End If
                    ElseIf scase = "CLIS" Then
                        ' CLIS follows the MMAN pattern using baplie_edi. 775-character details
                        ' hold the side code at 46–50 for "22" or 51–55 for "23", and pdata at
                        ' 61–64.
                        If Len(strRecord) = 142 Then
                            exit_CP35 = False
                            '"Exclude foreign berthing, just check for exit CP35 <> Exit 2828
                            tref = Trim(Mid(strRecord, 1, 13))
                            psql = "Select * From baplie_edi Where reference_no = '" & Replace(tref, "'", "''") & "' and berth_no Like 'KSSP%'"
                            modGParam.SqlConn = Conn.OpenConnection("")
                            rows = Conn.SelectData(psql, "cntKSSP", SqlConn)
                            If rows > 0 Then
                                chkPPort.Checked = True
                                exit_CP35 = True
                            Else
                                cbPPORT.Text = ""
                                chkPPort.Checked = False
                                exit_CP35 = False
                            End If
                            ds = Conn.SelectDataset("Select processing_indicator from baplie_edi Where reference_no = '" & Replace(tref, "'", "''") & "'", "CLIS", SqlConn)
                            dt = ds.Tables("CLIS")
                            If dt.Rows.Count > 0 Then
                                processing = dt.Rows.Item(0).Item("processing_indicator").ToString
                            End If
                            Conn.CloseConnection(SqlConn)
                        ElseIf Len(strRecord) = 775 Then
                            If processing = "22" Then
                                tside = Trim(Mid(strRecord, 46, 5))
                            ElseIf processing = "23" Then
                                tside = Trim(Mid(strRecord, 51, 5))
                            End If
                            pdata = Trim(Mid(strRecord, 61, 4))
                            If Trim(tside) = "THBKK" Then
                                cbPAT.Checked = True
                            ElseIf Trim(tside) = "THLCH" Then
                                If exit_CP35 = False Then
                                    cbLCB.Checked = True
                                End If
                            End If
                            ' CLIS details uncheck cbMD whatever the side or indicator, and never
                            ' change its Enabled state.
                            cbMD.Checked = False
                            If Trim(pdata) = "2828" Then
                                chkPPort.Checked = True
                                exit_CP35 = True
                                cbLCB.Checked = False
                            End If
                        End If
                    ElseIf scase = "CANMAN" Then    ' and CANMAN TS
                        ' The side code at chars 64–68 is applied before the KSSP lookup, so a
                        ' KSSP berth then unchecks the cbLCB that THLCH may have just checked.
                        If Len(strRecord) = 201 Then

                            'MASTER CONTENT SUMMARY/Document Summary

                            tside = Trim(Mid(strRecord, 64, 5))
                            If Trim(tside) = "THBKK" Then
                                cbPAT.Checked = True
                            ElseIf Trim(tside) = "THLCH" Then
                                cbLCB.Checked = True
                            End If
                            exit_CP35 = False
                            '"Exclude foreign berthing, just check for exit CP35 <> Exit 2828
                            tref = Trim(Mid(strRecord, 1, 13))
                            psql = "Select * From cancel_edi Where reference_no = '" & Replace(tref, "'", "''") & "' and berth_no Like 'KSSP%'"
                            modGParam.SqlConn = Conn.OpenConnection("")
                            rows = Conn.SelectData(psql, "cntKSSP", SqlConn)
                            If rows > 0 Then
                                chkPPort.Checked = True
                                exit_CP35 = True
                                cbLCB.Checked = False
                            Else
                                cbPPORT.Text = ""
                                chkPPort.Checked = False
                                exit_CP35 = False
                            End If

                            Dim sSQL As String = "", docRef_M As String = "", docType As String = ""

                            ' The cancel_edi row gives the reference and type of the document
                            ' being cancelled, and the type selects which table holds its
                            ' indicator.
                            ds = Conn.SelectDataset("Select reference_m,document_type from cancel_edi Where reference_no = '" & Replace(tref, "'", "''") & "'", "CANCEL", SqlConn)
                            dt = ds.Tables("CANCEL")
                            If dt.Rows.Count > 0 Then
                                docRef_M = dt.Rows.Item(0).Item("reference_m").ToString
                                docType = dt.Rows.Item(0).Item("document_type").ToString
                            End If

                            ' Type "VSED" maps to cusrep_edi. An unmatched or empty type leaves
                            ' sSQL empty, so the lookup is skipped and processing keeps its
                            ' earlier value.
                            If docType = "VSED" Then
                                sSQL = "Select processing_indicator from cusrep_edi Where reference_no = '" & Replace(docRef_M, "'", "''") & "'"
                            ElseIf docType = "SAOPER" Then
                                sSQL = "Select processing_indicator from mman_edi Where reference_no = '" & Replace(docRef_M, "'", "''") & "'"
                            ElseIf docType = "MMAN" Then
                                sSQL = "Select processing_indicator from hman_edi Where reference_no = '" & Replace(docRef_M, "'", "''") & "'"
                            ElseIf docType = "CLIS" Then
                                sSQL = "Select processing_indicator from baplie_edi Where reference_no = '" & Replace(docRef_M, "'", "''") & "'"
                            End If

                            If sSQL <> "" Then
                                ds = Conn.SelectDataset(sSQL, "Process", SqlConn)
                                dt = ds.Tables("Process")
                                If dt.Rows.Count > 0 Then
                                    processing = dt.Rows.Item(0).Item("processing_indicator").ToString
                                End If
                            End If
                            Conn.CloseConnection(SqlConn)

                            ' For cancellations cbMD changes only on "22" or "23", and Enabled is
                            ' never touched; any other indicator leaves cbMD as it was.
                            If processing = "22" Then
                                cbMD.Checked = False
                            ElseIf processing = "23" Then
                                If Trim(tside) = "THPDB" Then
                                    cbMD.Checked = False
                                Else
                                    cbMD.Checked = True
                                End If
                            End If
                        End If

                    ElseIf scase = "CANMANTS" Then
                        ' Uses the same 201-character header layout as CANMAN: reference at chars
                        ' 1–13 and side code at 64–68.
                        If Len(strRecord) = 201 Then
                            tside = Trim(Mid(strRecord, 64, 5))
                            exit_CP35 = False
                            '"Exclude foreign berthing, just check for exit CP35 <> Exit 2828
                            tref = Trim(Mid(strRecord, 1, 13))
                            psql = "Select * From cancel_edi Where reference_no = '" & Replace(tref, "'", "''") & "' and berth_no Like 'KSSP%'"
                            modGParam.SqlConn = Conn.OpenConnection("")
                            rows = Conn.SelectData(psql, "cntKSSP", SqlConn)
                            Conn.CloseConnection(SqlConn)
                        End If
                    End If
                Loop
                ' This is the normal close after the last line; the error path closes the file in
                ' Catch.
                FileClose(intFile)
            End If
        Catch ex As Exception
            FileClose(intFile)
            ' The connection is closed only if it is still open, because the error may occur
            ' before it was opened or after CloseConnection already ran. The full exception text
            ' is then shown in a message box.
            If SqlConn IsNot Nothing AndAlso SqlConn.State <> ConnectionState.Closed Then
                Conn.CloseConnection(SqlConn)
            End If
            MsgBox(ex.ToString)
        End Try
    End Sub

End Class
