' For each row in the lst_detail list view, marks the document as sent to every destination the
' user ticked and queues one response_file row per destination. The row's tenth column picks the
' document type, which decides the status table, the family of status columns and the three-letter
' code used in file names. Each ticked destination checkbox adds one "= 'S'" assignment to a SET
' clause and runs its own INSERT at once. After all checkboxes are checked, one UPDATE on that
' type's table runs. A new connection is opened for each row and closed in a Finally block after
' the UPDATE.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports Microsoft.Win32
Partial Public Class SendReceive
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads only form state: the rows of lst_detail and the six destination checkboxes cbCustoms,
    ''' cbPAT, cbLCB, cbMD, cbOPS and chkPPort. All writes go through Conn, and the SqlConn field
    ''' holds the connection the current row's statements share.
    ''' </summary>
    Private Sub SendStatus()
        Dim Cnt As Integer = 0
        Dim SQL As String = ""
        Dim ReferenceNo As String = ""
        ' Walks every row by index. With an empty list the body never runs, so no connection is
        ' opened and nothing is written.
        For Cnt = 0 To lst_detail.Items.Count - 1
            ' Each row gets its own connection, assigned to the SqlConn field and closed in the
            ' Finally block at the end of the same iteration. Every INSERT and the UPDATE for this
            ' row run on this one connection.
            SqlConn = Conn.OpenConnection("")
            ' Reset on each row. If the document type matches no branch, SQL stays empty, and the
            ' check before the UPDATE then skips the database call for that row.
            SQL = ""
            Dim docType As String
            ' SubItems(9) is the tenth column. The exact, case-sensitive text chooses the branch:
            ' VSED, SAOPER, MMAN, CLIS, CAMMAN, TSHIP or TGDS.
            docType = Me.lst_detail.Items(Cnt).SubItems(9).Text
            Dim SQL_UBST As String = ""
            ' Each single quote is doubled so the value can sit inside a quoted SQL literal, for
            ' example R'1 becomes R''1. The escaped form is used in both the response_file file
            ' names and the UPDATE's WHERE clause.
            ReferenceNo = Replace(Me.lst_detail.Items(Cnt).SubItems(1).Text, "'", "''")
            ' Collects the comma-separated column assignments for this row's UPDATE. It is
            ' declared inside the loop, so it starts empty for every row.
            Dim UpdateSql As String = ""
            ' VSED rows update cusrep_det_edi through flag_accept columns and use the VSL code in
            ' response_file.
            If docType = "VSED" Then
                ' The six checkboxes map to column suffixes and DepartID values in the same way in
                ' every branch: cbCustoms to no suffix and TCD, cbPAT to _bkk and BKK, cbLCB to
                ' _lcb and LCB, cbMD to _md and MD, cbOPS to _ops and OPS, and chkPPort to _b2b
                ' and B2B.
                If cbCustoms.Checked = True Then
                    ' Only the first assignment goes in without a leading comma. For example, with
                    ' Customs and LCB ticked, UpdateSql ends as "flag_accept = 'S',flag_accept_lcb
                    ' = 'S'".
                    If UpdateSql = "" Then
                        UpdateSql = "flag_accept = 'S'"
                    Else
                        UpdateSql = UpdateSql & ",flag_accept = 'S'"
                    End If
                    ' The empty Catch means a failed INSERT does not stop the method. The flag
                    ' already added to UpdateSql stays, and the remaining destinations are still
                    ' processed.
                    Try
                        SQL_UBST = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        ' Builds one response_file row: seq_no 1, file_status 'N', an empty
                        ' doc_no, doc_type VSL, and a file name of reference, code and
                        ' destination. For reference R1 the name is R1_VSL_TCD and DepartID is
                        ' TCD.
                        SQL_UBST = SQL_UBST & "(1,'" & ReferenceNo & "_" & "VSL" & "_TCD',getdate(),'N','','VSL','" & ReferenceNo & "','TCD')"
                        Conn.Update_Insert_Delete_Data(SQL_UBST, SqlConn)
                    Catch ex As System.Exception
                    End Try
                End If
                ' Same pattern as the Customs block, for the BKK destination and column
                ' flag_accept_bkk.
                If cbPAT.Checked = True Then
                    If UpdateSql = "" Then
                        UpdateSql = "flag_accept_bkk = 'S'"

                    Else
                        UpdateSql = UpdateSql & ",flag_accept_bkk = 'S'"
                    End If
                    Try
                        SQL_UBST = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        ' For reference R1 this gives file name R1_VSL_BKK with DepartID BKK.
                        SQL_UBST = SQL_UBST & "(1,'" & ReferenceNo & "_" & "VSL" & "_BKK',getdate(),'N','','VSL','" & ReferenceNo & "','BKK')"
                        Conn.Update_Insert_Delete_Data(SQL_UBST, SqlConn)
                    Catch ex As System.Exception
                    End Try
                End If
                ' Same pattern for the LCB destination and column flag_accept_lcb.
                If cbLCB.Checked = True Then
                    If UpdateSql = "" Then
                        UpdateSql = "flag_accept_lcb = 'S'"
                    Else
                        UpdateSql = UpdateSql & ",flag_accept_lcb = 'S'"
                    End If
                    Try
                        SQL_UBST = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        SQL_UBST = SQL_UBST & "(1,'" & ReferenceNo & "_" & "VSL" & "_LCB',getdate(),'N','','VSL','" & ReferenceNo & "','LCB')"
                        Conn.Update_Insert_Delete_Data(SQL_UBST, SqlConn)
                    Catch ex As System.Exception
                    End Try
                End If
                ' Same pattern for the MD destination and column flag_accept_md.
                If cbMD.Checked = True Then
                    If UpdateSql = "" Then
                        UpdateSql = "flag_accept_md = 'S'"
                    Else
                        UpdateSql = UpdateSql & ",flag_accept_md = 'S'"
                    End If
                    Try
                        SQL_UBST = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        SQL_UBST = SQL_UBST & "(1,'" & ReferenceNo & "_" & "VSL" & "_MD',getdate(),'N','','VSL','" & ReferenceNo & "','MD')"
                        Conn.Update_Insert_Delete_Data(SQL_UBST, SqlConn)
                    Catch ex As System.Exception
                    End Try
                End If
                ' Same pattern for the OPS destination and column flag_accept_ops.
                If cbOPS.Checked = True Then
                    If UpdateSql = "" Then
                        UpdateSql = "flag_accept_ops = 'S'"
                    Else
                        UpdateSql = UpdateSql & ",flag_accept_ops = 'S'"
                    End If
                    Try
                        SQL_UBST = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        SQL_UBST = SQL_UBST & "(1,'" & ReferenceNo & "_" & "VSL" & "_OPS',getdate(),'N','','VSL','" & ReferenceNo & "','OPS')"
                        Conn.Update_Insert_Delete_Data(SQL_UBST, SqlConn)
                    Catch ex As System.Exception
                    End Try
                End If
                ' The chkPPort box is tied to the B2B destination and column flag_accept_b2b.
                If chkPPort.Checked = True Then
                    If UpdateSql = "" Then
                        UpdateSql = "flag_accept_b2b = 'S'"
                    Else
                        UpdateSql = UpdateSql & ",flag_accept_b2b = 'S'"
                    End If
                    Try
                        SQL_UBST = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        SQL_UBST = SQL_UBST & "(1,'" & ReferenceNo & "_" & "VSL" & "_B2B',getdate(),'N','','VSL','" & ReferenceNo & "','B2B')"
                        Conn.Update_Insert_Delete_Data(SQL_UBST, SqlConn)
                    Catch ex As System.Exception
                    End Try
                End If
                ' Only reference_no identifies the target, so every cusrep_det_edi row with that
                ' reference gets the same flags.
                SQL = "Update cusrep_det_edi set " & UpdateSql & " Where reference_no = '" & ReferenceNo & "'"
            ElseIf docType = "SAOPER" Then
                ' For SAOPER the fifth column (SubItems(4)) is the second key. The UPDATE below
                ' reads the same cell again and escapes it there.
                Dim ContainerNo As String = Me.lst_detail.Items(Cnt).SubItems(4).Text
                ' SAOPER uses label_status columns in mman_bl_edi and the CTL code in
                ' response_file.
                If cbCustoms.Checked = True Then
                    If UpdateSql = "" Then
                        ' These fragments end in a space, which only pads the SQL. With Customs
                        ' and BKK ticked the result is "label_status = 'S' ,label_status_bkk = 'S'
                        ' ".
                        UpdateSql = "label_status = 'S' "
                    Else
                        UpdateSql = UpdateSql & ",label_status = 'S' "
                    End If
                    Try
                        SQL_UBST = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        ' For reference R1 this gives file name R1_CTL_TCD with doc_type CTL.
                        SQL_UBST = SQL_UBST & "(1,'" & ReferenceNo & "_" & "CTL" & "_TCD',getdate(),'N','','CTL','" & ReferenceNo & "','TCD')"
                        Conn.Update_Insert_Delete_Data(SQL_UBST, SqlConn)
                    Catch ex As System.Exception
                    End Try
                End If
                ' Same pattern for BKK and label_status_bkk.
                If cbPAT.Checked = True Then
                    If UpdateSql = "" Then
                        UpdateSql = "label_status_bkk = 'S' "
                    Else
                        UpdateSql = UpdateSql & ",label_status_bkk = 'S' "
                    End If
                    Try
                        SQL_UBST = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        SQL_UBST = SQL_UBST & "(1,'" & ReferenceNo & "_" & "CTL" & "_BKK',getdate(),'N','','CTL','" & ReferenceNo & "','BKK')"
                        Conn.Update_Insert_Delete_Data(SQL_UBST, SqlConn)
                    Catch ex As System.Exception
                    End Try
                End If
                ' Same pattern for LCB and label_status_lcb.
                If cbLCB.Checked = True Then
                    If UpdateSql = "" Then
                        UpdateSql = "label_status_lcb = 'S' "
                    Else
                        UpdateSql = UpdateSql & ",label_status_lcb = 'S' "
                    End If
                    Try
                        SQL_UBST = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        SQL_UBST = SQL_UBST & "(1,'" & ReferenceNo & "_" & "CTL" & "_LCB',getdate(),'N','','CTL','" & ReferenceNo & "','LCB')"
                        Conn.Update_Insert_Delete_Data(SQL_UBST, SqlConn)
                    Catch ex As System.Exception
                    End Try
                End If
                ' Same pattern for MD and label_status_md.
                If cbMD.Checked = True Then
                    If UpdateSql = "" Then
                        UpdateSql = "label_status_md = 'S' "
                    Else
                        UpdateSql = UpdateSql & ",label_status_md = 'S' "
                    End If
                    Try
                        SQL_UBST = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        SQL_UBST = SQL_UBST & "(1,'" & ReferenceNo & "_" & "CTL" & "_MD',getdate(),'N','','CTL','" & ReferenceNo & "','MD')"
                        Conn.Update_Insert_Delete_Data(SQL_UBST, SqlConn)
                    Catch ex As System.Exception
                    End Try
                End If
                ' Same pattern for OPS and label_status_ops.
                If cbOPS.Checked = True Then
                    If UpdateSql = "" Then
                        UpdateSql = "label_status_ops = 'S' "
                    Else
                        UpdateSql = UpdateSql & ",label_status_ops = 'S' "
                    End If
                    Try
                        SQL_UBST = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        SQL_UBST = SQL_UBST & "(1,'" & ReferenceNo & "_" & "CTL" & "_OPS',getdate(),'N','','CTL','" & ReferenceNo & "','OPS')"
                        Conn.Update_Insert_Delete_Data(SQL_UBST, SqlConn)
                    Catch ex As System.Exception
                    End Try
                End If
                ' chkPPort again maps to B2B and label_status_b2b.
                If chkPPort.Checked = True Then
                    If UpdateSql = "" Then
                        UpdateSql = "label_status_b2b = 'S' "
                    Else
                        UpdateSql = UpdateSql & ",label_status_b2b = 'S' "
                    End If
                    Try
                        SQL_UBST = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        SQL_UBST = SQL_UBST & "(1,'" & ReferenceNo & "_" & "CTL" & "_B2B',getdate(),'N','','CTL','" & ReferenceNo & "','B2B')"
                        Conn.Update_Insert_Delete_Data(SQL_UBST, SqlConn)
                    Catch ex As System.Exception
                    End Try
                End If
                ' The match needs both the reference and container_opt_tax_id from the fifth
                ' column, so only that one container line is updated. The column value is
                ' quote-escaped just as ReferenceNo is.
                SQL = "Update mman_bl_edi set " & UpdateSql & " Where reference_no = '" & ReferenceNo & "' and container_opt_tax_id = '" & Replace(Me.lst_detail.Items(Cnt).SubItems(4).Text, "'", "''") & "'"
            ElseIf docType = "MMAN" Then
                ' MMAN rows take the sixth column (SubItems(5)) as the bill number key for
                ' hman_bl_edi. The UPDATE below reads that cell again and escapes it.
                Dim BLNo As String = Me.lst_detail.Items(Cnt).SubItems(5).Text
                ' MMAN shares the label_status column names with SAOPER but writes to a different
                ' table and uses the MBL code.
                If cbCustoms.Checked = True Then
                    If UpdateSql = "" Then
                        UpdateSql = "label_status = 'S' "
                    Else
                        UpdateSql = UpdateSql & ",label_status = 'S' "
                    End If
                    Try
                        SQL_UBST = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        ' For reference R1 this gives file name R1_MBL_TCD with doc_type MBL.
                        SQL_UBST = SQL_UBST & "(1,'" & ReferenceNo & "_" & "MBL" & "_TCD',getdate(),'N','','MBL','" & ReferenceNo & "','TCD')"
                        Conn.Update_Insert_Delete_Data(SQL_UBST, SqlConn)
                    Catch ex As System.Exception
                    End Try
                End If
                ' Same pattern for BKK and label_status_bkk.
                If cbPAT.Checked = True Then
                    If UpdateSql = "" Then
                        UpdateSql = "label_status_bkk = 'S' "
                    Else
                        UpdateSql = UpdateSql & ",label_status_bkk = 'S' "
                    End If
                    Try
                        SQL_UBST = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        SQL_UBST = SQL_UBST & "(1,'" & ReferenceNo & "_" & "MBL" & "_BKK',getdate(),'N','','MBL','" & ReferenceNo & "','BKK')"
                        Conn.Update_Insert_Delete_Data(SQL_UBST, SqlConn)
                    Catch ex As System.Exception
                    End Try
                End If
                ' Same pattern for LCB and label_status_lcb.
                If cbLCB.Checked = True Then
                    If UpdateSql = "" Then
                        UpdateSql = "label_status_lcb = 'S' "
                    Else
                        UpdateSql = UpdateSql & ",label_status_lcb = 'S' "
                    End If
                    Try
                        SQL_UBST = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        SQL_UBST = SQL_UBST & "(1,'" & ReferenceNo & "_" & "MBL" & "_LCB',getdate(),'N','','MBL','" & ReferenceNo & "','LCB')"
                        Conn.Update_Insert_Delete_Data(SQL_UBST, SqlConn)
                    Catch ex As System.Exception
                    End Try
                End If
                ' Same pattern for MD and label_status_md.
                If cbMD.Checked = True Then
                    If UpdateSql = "" Then
                        UpdateSql = "label_status_md = 'S' "
                    Else
                        UpdateSql = UpdateSql & ",label_status_md = 'S' "
                    End If
                    Try
                        SQL_UBST = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        SQL_UBST = SQL_UBST & "(1,'" & ReferenceNo & "_" & "MBL" & "_MD',getdate(),'N','','MBL','" & ReferenceNo & "','MD')"
                        Conn.Update_Insert_Delete_Data(SQL_UBST, SqlConn)
                    Catch ex As System.Exception
                    End Try
                End If
                ' Same pattern for OPS and label_status_ops.
                If cbOPS.Checked = True Then
                    If UpdateSql = "" Then
                        UpdateSql = "label_status_ops = 'S' "
                    Else
                        UpdateSql = UpdateSql & ",label_status_ops = 'S' "
                    End If
                    Try
                        SQL_UBST = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        SQL_UBST = SQL_UBST & "(1,'" & ReferenceNo & "_" & "MBL" & "_OPS',getdate(),'N','','MBL','" & ReferenceNo & "','OPS')"
                        Conn.Update_Insert_Delete_Data(SQL_UBST, SqlConn)
                    Catch ex As System.Exception
                    End Try
                End If
                ' Same pattern for B2B and label_status_b2b.
                If chkPPort.Checked = True Then
                    If UpdateSql = "" Then
                        UpdateSql = "label_status_b2b = 'S' "
                    Else
                        UpdateSql = UpdateSql & ",label_status_b2b = 'S' "
                    End If
                    Try
                        SQL_UBST = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        SQL_UBST = SQL_UBST & "(1,'" & ReferenceNo & "_" & "MBL" & "_B2B',getdate(),'N','','MBL','" & ReferenceNo & "','B2B')"
                        Conn.Update_Insert_Delete_Data(SQL_UBST, SqlConn)
                    Catch ex As System.Exception
                    End Try
                End If
                ' Both reference_no and bl_no must match, so one bill line per list row is marked.
                SQL = "Update hman_bl_edi set " & UpdateSql & " Where reference_no = '" & ReferenceNo & "' and bl_no = '" & Replace(Me.lst_detail.Items(Cnt).SubItems(5).Text, "'", "''") & "'"
            ElseIf docType = "CLIS" Then
                ' CLIS rows also key on the sixth column, which is matched here against
                ' container_no in baplie_bl_edi.
                Dim ContainerNo As String = Me.lst_detail.Items(Cnt).SubItems(5).Text
                ' CLIS uses label_status columns and the CLS code in response_file.
                If cbCustoms.Checked = True Then
                    If UpdateSql = "" Then
                        UpdateSql = "label_status = 'S' "
                    Else
                        UpdateSql = UpdateSql & ",label_status = 'S' "
                    End If
                    Try
                        SQL_UBST = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        ' For reference R1 this gives file name R1_CLS_TCD with doc_type CLS.
                        SQL_UBST = SQL_UBST & "(1,'" & ReferenceNo & "_" & "CLS" & "_TCD',getdate(),'N','','CLS','" & ReferenceNo & "','TCD')"
                        Conn.Update_Insert_Delete_Data(SQL_UBST, SqlConn)
                    Catch ex As System.Exception
                    End Try
                End If
                ' Same pattern for BKK and label_status_bkk.
                If cbPAT.Checked = True Then
                    If UpdateSql = "" Then
                        UpdateSql = "label_status_bkk = 'S' "
                    Else
                        UpdateSql = UpdateSql & ",label_status_bkk = 'S' "
                    End If
                    Try
                        SQL_UBST = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        SQL_UBST = SQL_UBST & "(1,'" & ReferenceNo & "_" & "CLS" & "_BKK',getdate(),'N','','CLS','" & ReferenceNo & "','BKK')"
                        Conn.Update_Insert_Delete_Data(SQL_UBST, SqlConn)
                    Catch ex As System.Exception
                    End Try
                End If
                ' Same pattern for LCB and label_status_lcb.
                If cbLCB.Checked = True Then
                    If UpdateSql = "" Then
                        UpdateSql = "label_status_lcb = 'S' "
                    Else
                        UpdateSql = UpdateSql & ",label_status_lcb = 'S' "
                    End If
                    Try
                        SQL_UBST = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        SQL_UBST = SQL_UBST & "(1,'" & ReferenceNo & "_" & "CLS" & "_LCB',getdate(),'N','','CLS','" & ReferenceNo & "','LCB')"
                        Conn.Update_Insert_Delete_Data(SQL_UBST, SqlConn)
                    Catch ex As System.Exception
                    End Try
                End If
                ' Same pattern for MD and label_status_md.
                If cbMD.Checked = True Then
                    If UpdateSql = "" Then
                        UpdateSql = "label_status_md = 'S' "
                    Else
                        UpdateSql = UpdateSql & ",label_status_md = 'S' "
                    End If
                    Try
                        SQL_UBST = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        SQL_UBST = SQL_UBST & "(1,'" & ReferenceNo & "_" & "CLS" & "_MD',getdate(),'N','','CLS','" & ReferenceNo & "','MD')"
                        Conn.Update_Insert_Delete_Data(SQL_UBST, SqlConn)
                    Catch ex As System.Exception
                    End Try
                End If
                ' CLIS has no cbOPS block, so ticking OPS neither inserts an OPS response row nor
                ' sets an OPS column for these rows. The B2B block follows directly after MD.
                If chkPPort.Checked = True Then
                    If UpdateSql = "" Then
                        UpdateSql = "label_status_b2b = 'S' "
                    Else
                        UpdateSql = UpdateSql & ",label_status_b2b = 'S' "
                    End If
                    Try
                        SQL_UBST = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        SQL_UBST = SQL_UBST & "(1,'" & ReferenceNo & "_" & "CLS" & "_B2B',getdate(),'N','','CLS','" & ReferenceNo & "','B2B')"
                        Conn.Update_Insert_Delete_Data(SQL_UBST, SqlConn)
                    Catch ex As System.Exception
                    End Try
                End If
                ' Both the reference and the container number from the sixth column must match in
                ' baplie_bl_edi.
                SQL = "Update baplie_bl_edi set " & UpdateSql & " Where reference_no = '" & ReferenceNo & "' and container_no = '" & Replace(Me.lst_detail.Items(Cnt).SubItems(5).Text, "'", "''") & "'"
            ElseIf docType = "CAMMAN" Then
                ' CAMMAN rows use status_send columns in cancel_edi and the CCL code in
                ' response_file. All six destinations are handled.
                If cbCustoms.Checked = True Then
                    If UpdateSql = "" Then
                        UpdateSql = "status_send = 'S'"
                    Else
                        UpdateSql = UpdateSql & ",status_send = 'S'"
                    End If
                    Try
                        SQL_UBST = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        ' For reference R1 this gives file name R1_CCL_TCD with doc_type CCL.
                        SQL_UBST = SQL_UBST & "(1,'" & ReferenceNo & "_" & "CCL" & "_TCD',getdate(),'N','','CCL','" & ReferenceNo & "','TCD')"
                        Conn.Update_Insert_Delete_Data(SQL_UBST, SqlConn)
                    Catch ex As System.Exception
                    End Try
                End If
                ' Same pattern for BKK and status_send_bkk.
                If cbPAT.Checked = True Then
                    If UpdateSql = "" Then
                        UpdateSql = "status_send_bkk = 'S'"
                    Else
                        UpdateSql = UpdateSql & ",status_send_bkk = 'S'"
                    End If
                    Try
                        SQL_UBST = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        SQL_UBST = SQL_UBST & "(1,'" & ReferenceNo & "_" & "CCL" & "_BKK',getdate(),'N','','CCL','" & ReferenceNo & "','BKK')"
                        Conn.Update_Insert_Delete_Data(SQL_UBST, SqlConn)
                    Catch ex As System.Exception
                    End Try
                End If
                ' Same pattern for LCB and status_send_lcb.
                If cbLCB.Checked = True Then
                    If UpdateSql = "" Then
                        UpdateSql = "status_send_lcb = 'S'"
                    Else
                        UpdateSql = UpdateSql & ",status_send_lcb = 'S'"
                    End If
                    Try
                        SQL_UBST = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        SQL_UBST = SQL_UBST & "(1,'" & ReferenceNo & "_" & "CCL" & "_LCB',getdate(),'N','','CCL','" & ReferenceNo & "','LCB')"
                        Conn.Update_Insert_Delete_Data(SQL_UBST, SqlConn)
                    Catch ex As System.Exception
                    End Try
                End If
                ' Same pattern for MD and status_send_md.
                If cbMD.Checked = True Then
                    If UpdateSql = "" Then
                        UpdateSql = "status_send_md = 'S'"
                    Else
                        UpdateSql = UpdateSql & ",status_send_md = 'S'"
                    End If
                    Try
                        SQL_UBST = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        SQL_UBST = SQL_UBST & "(1,'" & ReferenceNo & "_" & "CCL" & "_MD',getdate(),'N','','CCL','" & ReferenceNo & "','MD')"
                        Conn.Update_Insert_Delete_Data(SQL_UBST, SqlConn)
                    Catch ex As System.Exception
                    End Try
                End If
                ' Same pattern for OPS and status_send_ops.
                If cbOPS.Checked = True Then
                    If UpdateSql = "" Then
                        UpdateSql = "status_send_ops = 'S'"
                    Else
                        UpdateSql = UpdateSql & ",status_send_ops = 'S'"
                    End If
                    Try
                        SQL_UBST = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        SQL_UBST = SQL_UBST & "(1,'" & ReferenceNo & "_" & "CCL" & "_OPS',getdate(),'N','','CCL','" & ReferenceNo & "','OPS')"
                        Conn.Update_Insert_Delete_Data(SQL_UBST, SqlConn)
                    Catch ex As System.Exception
                    End Try
                End If
                ' Same pattern for B2B and status_send_b2b.
                If chkPPort.Checked = True Then
                    If UpdateSql = "" Then
                        UpdateSql = "status_send_b2b = 'S'"
                    Else
                        UpdateSql = UpdateSql & ",status_send_b2b = 'S'"
                    End If
                    Try
                        SQL_UBST = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        SQL_UBST = SQL_UBST & "(1,'" & ReferenceNo & "_" & "CCL" & "_B2B',getdate(),'N','','CCL','" & ReferenceNo & "','B2B')"
                        Conn.Update_Insert_Delete_Data(SQL_UBST, SqlConn)
                    Catch ex As System.Exception
                    End Try
                End If
                ' As with VSED, only reference_no is matched, so every cancel_edi row for that
                ' reference is updated.
                SQL = "Update cancel_edi set " & UpdateSql & " Where reference_no = '" & ReferenceNo & "'"
            ElseIf docType = "TSHIP" Then
                ' TSHIP handles only the Customs destination, and the other five checkboxes are
                ' ignored. SQL is built inside this If, so with Customs unticked SQL stays empty
                ' and the row's UPDATE is skipped.
                If cbCustoms.Checked = True Then
                    If UpdateSql = "" Then
                        UpdateSql = "label_status = 'S'"
                    Else
                        UpdateSql = UpdateSql & ",label_status = 'S'"
                    End If
                    Try
                        SQL_UBST = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        ' For reference R1 this gives file name R1_TSH_TCD with doc_type TSH and
                        ' DepartID TCD.
                        SQL_UBST = SQL_UBST & "(1,'" & ReferenceNo & "_" & "TSH" & "_TCD',getdate(),'N','','TSH','" & ReferenceNo & "','TCD')"
                        Conn.Update_Insert_Delete_Data(SQL_UBST, SqlConn)
                    Catch ex As System.Exception
                    End Try
                    ' This table's key column is ReferenceNo, not the reference_no used by the
                    ' other tables. UpdateSql can only be the single Customs assignment here.
                    SQL = "Update tship_bl_edi set " & UpdateSql & " Where ReferenceNo = '" & ReferenceNo & "' "
                End If
            ElseIf docType = "TGDS" Then
                ' TGDS has the same Customs-only shape as TSHIP. It writes to tgds_bl_edi, and an
                ' unticked Customs box again leaves SQL empty.
                If cbCustoms.Checked = True Then
                    If UpdateSql = "" Then
                        UpdateSql = "label_status = 'S'"
                    Else
                        UpdateSql = UpdateSql & ",label_status = 'S'"
                    End If
                    Try
                        SQL_UBST = "Insert Into response_file(seq_no, file_name, file_date, file_status, doc_no, doc_type,reference_no,DepartID)values"
                        ' The response_file row here uses the TSH code and doc_type, so it gets
                        ' the same file name a TSHIP row with the same reference would get.
                        SQL_UBST = SQL_UBST & "(1,'" & ReferenceNo & "_" & "TSH" & "_TCD',getdate(),'N','','TSH','" & ReferenceNo & "','TCD')"
                        Conn.Update_Insert_Delete_Data(SQL_UBST, SqlConn)
                    Catch ex As System.Exception
                    End Try
                    ' Like tship_bl_edi, this table is matched on a column named ReferenceNo.
                    SQL = "Update tgds_bl_edi set " & UpdateSql & " Where ReferenceNo = '" & ReferenceNo & "' "
                End If
            End If
            ' Try has a Finally but no Catch. If the UPDATE fails, the connection is still closed,
            ' the exception leaves SendStatus, and later rows are not processed. Earlier rows and
            ' this row's INSERTs remain written.
            Try
                ' An empty SQL means the type was unknown or TSHIP/TGDS had Customs unticked. No
                ' database call is made then.
                If SQL <> "" Then
                    Conn.Update_Insert_Delete_Data(SQL, SqlConn)
                End If
            Finally
                ' Runs on every iteration, even when no UPDATE was sent, so each row's connection
                ' is closed before the next row opens a new one.
                Conn.CloseConnection(SqlConn)
            End Try
        Next
    End Sub
End Class
