' Handles saving and fixed-width file export for a header/detail/reason record set held in
' rmman_edi, rmman_edi_det and rmman_rea_det. btSave_Click picks one of three paths from txRefNo
' and txDseq: create a new header with its first detail, add a further detail to an existing
' header, or update one detail and rebuild its reason rows from lsSubDet. btExport_Click reads the
' output path from profile, deletes any old file, writes one header record, then one record per
' detail row of each checked lsDetail item, each followed by its reason records. Both handlers
' share the form-level SqlConn and open and close it around calls into gen and Conn.
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.IO

Partial Public Class frmSHBE
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Doubles every single quote so the text can sit inside a quoted SQL literal, e.g. O'Neil
    ''' becomes O''Neil.
    ''' </summary>
    Private Function QuoteSql(ByVal sValue As String) As String
        Return Replace(sValue, "'", "''")
    End Function

    ''' <summary>
    ''' Val reads only the leading numeric part, so "12abc" gives 12 and "abc" gives 0. The
    ''' invariant culture keeps a dot as the decimal separator whatever the machine locale is, so
    ''' the result can be placed unquoted in SQL.
    ''' </summary>
    Private Function SqlNumber(ByVal sValue As String) As String
        Return Val(sValue).ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' An empty txRefNo means a new header; otherwise an empty txDseq means a new detail under that
    ''' header, and a filled txDseq means the detail with that seq_no is updated.
    ''' </summary>
    Private Sub btSave_Click(sender As System.Object, e As System.EventArgs) Handles btSave.Click
        Dim sSql As String = ""
        Dim sRefno As String = ""
        Dim bSaved As Boolean = False
        Dim sNoHb As String = ""
        ' An empty box sends the bare SQL keyword null, so NOHBL is stored as NULL rather than 0.
        ' Both forms are inserted into the statements without quotes.
        If txNoHBL.Text = "" Then
            sNoHb = "null"
        Else
            sNoHb = SqlNumber(txNoHBL.Text)
        End If

        Try

            If txRefNo.Text = "" Then

                Dim iSeq As Integer = 0
                Dim sProcType = ""
                Dim sModtran = ""
                'Get Refno
                sRefno = gen.GenerateRefno("RMMAN", "")
                'End Refno

                SqlConn = Conn.OpenConnection("")
                ' Any process text that matches none of these leaves sProcType empty, so '' is
                ' stored in processing_indicator.
                If UCase(cbProcess.Text) = "EXPORT" Then
                    sProcType = "22"
                ElseIf UCase(cbProcess.Text) = "IMPORT" Then
                    sProcType = "23"
                ElseIf UCase(cbProcess.Text) = "TRANSIT" Then
                    sProcType = "24"
                ElseIf UCase(cbProcess.Text) = "TRANSHIPMENT" Then
                    sProcType = "28"
                End If
                ' Export maps the transport mode with the same three texts, so both lists must
                ' change together.
                If UCase(cbModTran.Text) = "MARITIME" Then
                    sModtran = "1"
                ElseIf UCase(cbModTran.Text) = "TRAIN" Then
                    sModtran = "2"
                ElseIf UCase(cbModTran.Text) = "AIR" Then
                    sModtran = "4"
                End If


                ' The header row is inserted with status 'N', and last_update is taken from the
                ' server clock through getdate().
                sSql = "Insert INTO rmman_edi(reference_no, doctype, received_ctrn_no, company_tax_no, company_branch, shipagent_tax_no, shipagent_branch, callsign, vessel, voyage, arrival_date, "
                sSql &= "pod_pol, processing_indicator, mod_of_transport, xml_user_id, status, last_user, last_update, refer_referenceno)values" _
                     & "('" & QuoteSql(sRefno) & "','" & QuoteSql(cbDoctype.Text) & "','" & QuoteSql(txRCNNo.Text) & "','" & QuoteSql(txComTaxNo.Text) & "','" & QuoteSql(txComBranch.Text) & "','" & QuoteSql(txShipId.Text) & "','" _
                     & QuoteSql(txShipBranch.Text) & "','" & QuoteSql(txCallsign.Text) & "','" & QuoteSql(txVessel.Text) & "','" & QuoteSql(txVoy.Text) & "','" _
                     & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "','" _
                     & QuoteSql(txPOD.Text) & "','" & sProcType & "','" & sModtran & "','" & QuoteSql(txUserId.Text) & "','" _
                     & "N','" & QuoteSql(sLoginUser) & "',getdate(),'" & QuoteSql(txRefNoDoc.Text) & "')"
                bSaved = Conn.Update_Insert_Delete_Data(sSql, SqlConn)

                ' Everything after this, including giving txRefNo its value, runs only when the
                ' header insert succeeded. A failed insert leaves txRefNo empty, so the next save
                ' takes the new-header path again.
                If bSaved = True Then
                    txRefNo.Text = sRefno
                    ' The shared connection is closed before gen.Updaterefno runs and reopened
                    ' afterwards for the detail insert.
                    Conn.CloseConnection(SqlConn)
                    gen.Updaterefno("RMMAN")
                    SqlConn = Conn.OpenConnection("")
                    ' The first detail of a new header is always seq_no 1, and the reason rows
                    ' below use Item_no 1 to point to it.
                    sSql = "Insert INTO rmman_edi_det(reference_no,seq_no,doctype,action,operator_tax_no,operator_branch,NOHBL "
                    sSql &= ",container_no,bl_no,last_entry,last_user,last_update,label_status)values" _
                         & "('" & QuoteSql(sRefno) & "',1,'" & QuoteSql(cbDoctype.Text) & "','" _
                         & QuoteSql(cbAction.Text) & "','" & QuoteSql(cbOperator.Text) & "','" & QuoteSql(txOptBranch.Text) & "'," _
                         & sNoHb & ",'" _
                         & QuoteSql(txContainerNo.Text) & "','" & QuoteSql(txBLNo.Text) & "','" & "N" & "','" & QuoteSql(sLoginUser) & "',getdate(),'N')"
                    bSaved = Conn.Update_Insert_Delete_Data(sSql, SqlConn)

                    If bSaved = True Then
                        ''''''Sub DetailCon
                        If lsSubDet.Items.Count > 0 Then
                            Dim sValue As String
                            Dim i As Integer
                            ' Each lsSubDet row becomes one reason row. Columns 5 and 6 supply
                            ' reatype and reacode, and seq_no runs 1, 2, 3 for three rows.
                            For i = 0 To lsSubDet.Items.Count - 1
                                sValue = ""
                                ' keyDdata depends on the document type: vessel for VSED, operator
                                ' for SAOPER, container for CLIS, BL number for MMAN. Any other
                                ' type stores an empty string.
                                If Trim(cbDoctype.Text) = "VSED" Then
                                    sValue = txVessel.Text
                                ElseIf Trim(cbDoctype.Text) = "SAOPER" Then
                                    sValue = cbOperator.Text
                                ElseIf Trim(cbDoctype.Text) = "CLIS" Then
                                    sValue = txContainerNo.Text
                                ElseIf Trim(cbDoctype.Text) = "MMAN" Then
                                    sValue = txBLNo.Text
                                End If
                                sSql = "Insert INTO rmman_rea_det(reference_no,Item_no,seq_no,keyDdata,doctype,reatype,reacode,last_entry) "
                                sSql &= "values('" & QuoteSql(sRefno) & "',1," & (i + 1).ToString & ",'" & QuoteSql(sValue) & "','" _
                                        & QuoteSql(cbDoctype.Text) & "','" & QuoteSql(lsSubDet.Items(i).SubItems(5).Text) & "','" & QuoteSql(lsSubDet.Items(i).SubItems(6).Text) & "','" & "N" & "')"
                                ' Each insert overwrites bSaved, and a failed reason insert does
                                ' not stop the loop.
                                bSaved = Conn.Update_Insert_Delete_Data(sSql, SqlConn)
                            Next i
                        End If
                    End If

                End If
                ' bSaved holds only the result of the last statement executed, so with reasons
                ' this message reflects the last reason insert.
                If bSaved = True Then
                    MsgBox("Update Success")
                Else
                    MsgBox("Update Unsuccess")
                End If
            Else
                ' An empty txDseq means no detail is selected, so a new detail is appended under
                ' the existing reference.
                If Trim(txDseq.Text) = "" Then
                    Dim iSeq As Integer = 0
                    ' The new seq_no is one more than what getSeqNoDetail returns for this
                    ' reference: a return of 2 gives seq_no 3. The same iSeq then becomes the
                    ' Item_no of every reason row inserted below.
                    iSeq = gen.getSeqNoDetail("rmman_edi_det", txRefNo.Text) + 1

                    SqlConn = Conn.OpenConnection("")
                    sSql = "Insert INTO rmman_edi_det(reference_no,seq_no,doctype,action,operator_tax_no,operator_branch,NOHBL "
                    sSql &= ",container_no,bl_no,last_entry,last_user,last_update,label_status)values" _
                         & "('" & QuoteSql(txRefNo.Text) & "'," & iSeq.ToString() & ",'" & QuoteSql(cbDoctype.Text) & "','" _
                         & QuoteSql(cbAction.Text) & "','" & QuoteSql(cbOperator.Text) & "','" & QuoteSql(txOptBranch.Text) & "'," _
                         & sNoHb & ",'" _
                         & QuoteSql(txContainerNo.Text) & "','" & QuoteSql(txBLNo.Text) & "','" & "N" & "','" & QuoteSql(sLoginUser) & "',getdate(),'N')"
                    bSaved = Conn.Update_Insert_Delete_Data(sSql, SqlConn)

                    If bSaved = True Then
                        ''''''Sub DetailCon
                        If lsSubDet.Items.Count > 0 Then
                            Dim sValue As String
                            Dim i As Integer
                            For i = 0 To lsSubDet.Items.Count - 1
                                Dim iDseqs As Integer = 0
                                Conn.CloseConnection(SqlConn)
                                ' The reason seq_no is one more than the value returned for
                                ' Item_no iSeq, so reasons already stored under that detail are
                                ' numbered past.
                                iDseqs = gen.getSeqNoSDetail("rmman_rea_det", txRefNo.Text, "Item_no", iSeq) + 1
                                ' getSeqNoSDetail closes the shared SqlConn, so it is opened again for the insert.
                                SqlConn = Conn.OpenConnection("")

                                sValue = ""
                                If Trim(cbDoctype.Text) = "VSED" Then
                                    sValue = txVessel.Text
                                ElseIf Trim(cbDoctype.Text) = "SAOPER" Then
                                    sValue = cbOperator.Text
                                ElseIf Trim(cbDoctype.Text) = "CLIS" Then
                                    sValue = txContainerNo.Text
                                ElseIf Trim(cbDoctype.Text) = "MMAN" Then
                                    sValue = txBLNo.Text
                                End If
                                sSql = "Insert INTO rmman_rea_det(reference_no,Item_no,seq_no,keyDdata,doctype,reatype,reacode,last_entry) "
                                ' Unlike the new-header path, seq_no here comes from iDseqs rather
                                ' than the loop index.
                                sSql &= "values('" & QuoteSql(txRefNo.Text) & "'," & iSeq.ToString() & "," & iDseqs.ToString() & ",'" & QuoteSql(sValue) & "','" _
                                        & QuoteSql(cbDoctype.Text) & "','" & QuoteSql(lsSubDet.Items(i).SubItems(5).Text) & "','" & QuoteSql(lsSubDet.Items(i).SubItems(6).Text) & "','" & "N" & "')"
                                bSaved = Conn.Update_Insert_Delete_Data(sSql, SqlConn)
                            Next i
                        End If
                    End If
                Else
                    ' Editing a detail changes only rmman_edi_det, keyed by reference_no and the
                    ' seq_no in txDseq. The header row and the detail's doctype are not touched.
                    SqlConn = Conn.OpenConnection("")

                    sSql = "Update rmman_edi_det Set action = '" & QuoteSql(Trim(cbAction.Text)) & "',operator_tax_no = '" & QuoteSql(cbOperator.Text) & "',operator_branch = '" _
                    & QuoteSql(txOptBranch.Text) & "',NOHBL = " & sNoHb
                    sSql &= ",container_no = '" & QuoteSql(txContainerNo.Text) & "',bl_no = '" & QuoteSql(txBLNo.Text) & "',last_user = '" & QuoteSql(sLoginUser) & "',last_update = getdate() "
                    sSql &= " where reference_no = '" & QuoteSql(txRefNo.Text) & "' and seq_no = " & SqlNumber(txDseq.Text)
                    bSaved = Conn.Update_Insert_Delete_Data(sSql, SqlConn)

                    If bSaved = True Then
                        ' The detail's reasons are deleted first, then reinserted from lsSubDet,
                        ' so the list becomes the full set. An empty list leaves the detail with
                        ' no reasons. The delete's result is not kept in bSaved.
                        sSql = "Delete From rmman_rea_det where reference_no = '" & QuoteSql(txRefNo.Text) & "' and Item_no = " & SqlNumber(txDseq.Text)
                        Conn.Update_Insert_Delete_Data(sSql, SqlConn)
                        ''''''Sub DetailCon
                        If lsSubDet.Items.Count > 0 Then
                            Dim sValue As String
                            Dim i As Integer
                            For i = 0 To lsSubDet.Items.Count - 1
                                Dim iDseqs As Integer = 0
                                sValue = ""
                                If Trim(cbDoctype.Text) = "VSED" Then
                                    sValue = txVessel.Text
                                ElseIf Trim(cbDoctype.Text) = "SAOPER" Then
                                    sValue = cbOperator.Text
                                ElseIf Trim(cbDoctype.Text) = "CLIS" Then
                                    sValue = txContainerNo.Text
                                ElseIf Trim(cbDoctype.Text) = "MMAN" Then
                                    sValue = txBLNo.Text
                                End If
                                Conn.CloseConnection(SqlConn)
                                iDseqs = gen.getSeqNoSDetail("rmman_rea_det", txRefNo.Text, "Item_no", txDseq.Text) + 1
                                SqlConn = Conn.OpenConnection("")
                                sSql = "Insert INTO rmman_rea_det(reference_no,Item_no,seq_no,keyDdata,doctype,reatype,reacode,last_entry) "
                                ' After the delete the reasons are renumbered from 1 by the loop
                                ' index, with Item_no taken from txDseq.
                                sSql &= "values('" & QuoteSql(txRefNo.Text) & "'," & SqlNumber(txDseq.Text) & "," & (i + 1).ToString & ",'" & QuoteSql(sValue) & "','" _
                                        & QuoteSql(cbDoctype.Text) & "','" & QuoteSql(lsSubDet.Items(i).SubItems(5).Text) & "','" & QuoteSql(lsSubDet.Items(i).SubItems(6).Text) & "','" & "N" & "')"
                                bSaved = Conn.Update_Insert_Delete_Data(sSql, SqlConn)
                            Next i
                        End If
                    End If
                End If
            End If
            ' This is shown whenever no exception occurs, whatever bSaved holds.
            MsgBox("Save Detail Completed")
            ' Set_DataGrid receives txRefNo.Text, which on the new-header path now holds the
            ' generated number.
            Conn.CloseConnection(SqlConn)
            Call Set_DataGrid(txRefNo.Text, "")
        Catch ex As Exception
            ' Any exception ends the save with a generic message. Rows written before the failure
            ' stay in the database, because no transaction is used.
            MsgBox("Save Detail Failed!!!")
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub

    ''' <summary>
    ''' The export needs at least one checked lsDetail item. All records go to the single file whose
    ''' path is stored in profile.
    ''' </summary>
    Private Sub btExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExport.Click
        If lsDetail.CheckedItems.Count <= 0 Then
            MsgBox("กรุณาเลือก Detail ในการ Export ข้อมูลด้วย")
            Exit Sub
        End If

        Dim sSql As String = ""
        Dim sSqlLog As String = ""
        Dim sPathfile As String = ""
        Dim sMsg As String = ""
        Dim sMsgD As String = ""
        Dim dsp As DataSet
        Dim dtp As DataTable
        dsp = New DataSet
        dtp = New DataTable
        Try
            'ในส่วนนี้เป็นการดึงค่าที่บันทึกไว้ใน Table Profile มาใช้ เพื่อใช้ในการ Export File
            sSql = " Select * from profile "
            ' When profile has several rows, the loop keeps the path from the last one.
            SqlConn = Conn.OpenConnection("")
            dsp = Conn.SelectDataset(sSql, "Type", SqlConn)
            dtp = dsp.Tables("Type")
            For Each drProfile As Object In dtp.Rows
                sPathfile = drProfile("rmman_xml_file").ToString()
            Next
            Conn.CloseConnection(SqlConn)
            ' The old file is removed first, so each export starts a new file instead of adding to
            ' the last one.
            If System.IO.File.Exists(sPathfile) = True Then
                Kill(sPathfile)

            End If


        Catch ex As Exception
            ' A failure while reading the profile or deleting the file shows the full exception
            ' text and stops the export before anything is written.
            Conn.CloseConnection(SqlConn)
            MsgBox(ex.ToString())
            Exit Sub
        End Try

        Dim sValueH As String = ""
        Dim sMrn As String = ""
        Dim sPodPol As String = ""
        Dim sRcbTax As String = ""
        Dim sRcbBran As String = ""
        Dim sRta As String = ""
        Dim sRtb As String = ""
        Dim sRtd As String = ""
        Dim sRte As String = ""
        Dim sRcneNo As String = ""
        Dim sTrtp As String = ""
        Dim sCid As String = ""
        Dim sDsq As String = ""
        Dim sDat As String = ""
        Dim sAction As String = ""
        Dim sOperatorCode As String = ""
        Dim sOperatorBran As String = ""
        Dim sNoHb As String = ""
        Dim sContentNo As String = ""
        Dim sblno As String = ""

        Try

            ' Each required header field is checked in turn, and the first empty one shows a
            ' message and stops the export before the file is written.
            If Trim(txComTaxNo.Text) = "" Then
                MsgBox(" Company Tax No ไม่บันทึกค่า กรุณาแก้ไข")
                Exit Sub
            ElseIf Trim(txRCNNo.Text) = "" Then
                MsgBox(" Receive Control No. ไม่บันทึกค่า กรุณาแก้ไข")
                Exit Sub
            ElseIf Trim(txComTaxNo.Text) = "" Then
                MsgBox(" Company Tax No ไม่บันทึกค่า กรุณาแก้ไข")
                Exit Sub
            ElseIf Trim(txUserId.Text) = "" Then
                MsgBox(" XML User ID ไม่บันทึกค่า กรุณาแก้ไข")
                Exit Sub
            End If

            ' Any other mode leaves sTrtp empty before it goes through the width-1 FullSpace call.
            If UCase(cbModTran.Text) = "MARITIME" Then
                sTrtp = "1"
            ElseIf UCase(cbModTran.Text) = "TRAIN" Then
                sTrtp = "2"
            ElseIf UCase(cbModTran.Text) = "AIR" Then
                sTrtp = "4"
            End If

            '''''Group of DocRefence H
            sMrn = gen.FullSpace(txRefNo.Text, 13)
            ' Each header field passes through gen.FullSpace or gen.FullZero with its record
            ' width. Branch numbers use FullZero, while tax numbers and texts use FullSpace.
            sRcbTax = gen.FullSpace(txComTaxNo.Text, 17)
            sRcbBran = gen.FullZero(txComBranch.Text, 6)
            sRta = gen.FullSpace(Trim(txShipId.Text), 17)
            sRtb = gen.FullZero(Trim(txShipBranch.Text), 6)
            sRte = gen.FullSpace(Trim(txVessel.Text), 35)
            sRtd = gen.FullSpace(Trim(txVoy.Text), 17)
            ' The arrival date is formatted with the invariant culture, so it always gives eight
            ' Gregorian digits whatever the machine settings are.
            sCid = gen.FullSpace(dtpArrival.Value.ToString("yyyyMMdd", CultureInfo.InvariantCulture), 8)
            sDat = gen.FullSpace(cbDoctype.Text, 10)
            sRcneNo = gen.FullSpace(txRCNNo.Text, 17)
            sPodPol = gen.FullSpace(txPOD.Text, 5)
            sTrtp = gen.FullSpace(sTrtp, 1)
            sOperatorBran = gen.FullSpace(txUserId.Text, 35)

            ' Record order is set by this concatenation, not by the variable names. sRcneNo holds
            ' the received control no, sPodPol the POD and sOperatorBran the XML user id. The
            ' widths passed sum to 13+17+6+10+1+5+17+35+17+8+17+6+35 = 187.
            sValueH = sMrn & sRcbTax & sRcbBran & sDat & sTrtp & sPodPol & sRcneNo & sRte & sRtd & sCid _
                      & sRta & sRtb & sOperatorBran
            ' The first write creates the file through WriteLog, and every later record in this
            ' export is appended.
            If System.IO.File.Exists(sPathfile) = True Then
                Wlog.AppendLog(sPathfile, sValueH)
            Else
                Wlog.WriteLog(sPathfile, sValueH)
            End If
            ''''''Body
            For i As Integer = 0 To lsDetail.Items.Count - 1
                ' Unchecked items are skipped. Column 1 of each checked item holds the detail
                ' seq_no used to query rmman_edi_det.
                If lsDetail.Items(i).Checked = True Then

                    Dim sMrni As String = lsDetail.Items(i).SubItems(1).Text

                    sSql = "Select * from rmman_edi_det where reference_no = '" & QuoteSql(txRefNo.Text) & "' and seq_no = " & SqlNumber(sMrni)

                    ' ds and dt are form-level fields and are reused for every checked item.
                    ds = Conn.SelectDataset(sSql, "SelDetail", SqlConn)
                    dt = ds.Tables("SelDetail")
                    Dim sMon As String = ""
                    Dim sDfe As String = ""
                    Dim sDfd As String = ""
                    Dim sDfa As String = ""
                    Dim sDfb As String = ""
                    Dim sDfc As String = ""
                    Dim sDfe2 As String = ""
                    Dim sLor As String = ""
                    Dim ctrDold As Integer = 0
                    Dim iRowsold As Integer = 0

                    ' The row count is kept so the last row can be flagged.
                    iRowsold = dt.Rows.Count
                    For Each dr In dt.Rows()
                        sMon = dr.Item("seq_no").ToString
                        ' sOperatorBran, which held the user id in the header, is reused here for
                        ' the detail's operator branch.
                        sAction = gen.FullSpace(Trim(dr.Item("action").ToString), 1)
                        sOperatorCode = gen.FullSpace(Trim(dr.Item("operator_tax_no").ToString), 17)
                        sOperatorBran = gen.FullSpace(Trim(dr.Item("operator_branch").ToString), 6)
                        sNoHb = gen.FullSpace(Trim(dr.Item("NOHBL").ToString), 5)
                        sContentNo = gen.FullSpace(Trim(dr.Item("container_no").ToString), 17)
                        sblno = gen.FullSpace(Trim(dr.Item("bl_no").ToString), 35)

                        ' The last field of a detail record is "Y" only on the final row of this
                        ' result, so three rows give N, N, Y. The detail record widths are
                        ' 1+17+6+5+17+35+1 = 82.
                        ctrDold = ctrDold + 1
                        If iRowsold = ctrDold Then
                            sLor = "Y"
                        Else
                            sLor = "N"
                        End If
                        sMsgD = sAction & sOperatorCode & sOperatorBran & sNoHb & sContentNo _
                              & sblno & sLor
                        If System.IO.File.Exists(sPathfile) = True Then
                            Wlog.AppendLog(sPathfile, sMsgD)
                        Else
                            Wlog.WriteLog(sPathfile, sMsgD)
                        End If
                        Dim dsd As DataSet
                        Dim dtd As DataTable
                        dsd = New DataSet
                        dtd = New DataTable
                        ' sMon is the seq_no read from the detail row and is inserted unquoted,
                        ' matching the reasons saved under Item_no equal to that detail's seq_no.
                        sSql = "Select * from rmman_rea_det where reference_no = '" & QuoteSql(txRefNo.Text) & "' and Item_no = " & sMon


                        dsd = Conn.SelectDataset(sSql, "Selcont", SqlConn)
                        dtd = dsd.Tables("Selcont")
                        Dim sType As String = ""
                        Dim sCode As String = ""
                        Dim LorType As String = ""
                        Dim ctrDold_det As Integer = 0
                        Dim irowDold_det As Integer = 0
                        ' Each reason record is reatype (width 2), reacode (width 10) and a Y/N
                        ' last-row flag, 13 characters in all. It is written straight after its
                        ' detail record.
                        irowDold_det = dtd.Rows.Count
                        For Each dra In dtd.Rows
                            sType = gen.FullSpace(Trim(dra("reatype").ToString), 2)
                            sCode = gen.FullSpace(Trim(dra("reacode").ToString), 10)
                            ctrDold_det = ctrDold_det + 1
                            If irowDold_det = ctrDold_det Then
                                LorType = "Y"
                            Else
                                LorType = "N"
                            End If
                            sMsg = sType & sCode & LorType
                            If System.IO.File.Exists(sPathfile) = True Then
                                Wlog.AppendLog(sPathfile, sMsg)
                            Else
                                Wlog.WriteLog(sPathfile, sMsg)
                            End If

                        Next dra
                    Next dr
                End If
            Next i

            ' The completion messages appear only when the form-level sXML flag is False; the file
            ' is written either way.
            If sXML = False Then
                MsgBox("Export File Complete")
                MsgBox("Export File To : " & sPathfile & " Already")
            End If
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Checks every lsDetail item. It does not test the radio button's state, so it runs the same
    ''' way whenever the event fires.
    ''' </summary>
    Private Sub rbAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If lsDetail.Items.Count > 0 Then
            For i As Integer = 0 To lsDetail.Items.Count - 1
                lsDetail.Items(i).Checked = True
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Unchecks every lsDetail item, so the user then picks the details to export one by one. Like
    ''' rbAll_CheckedChanged, it runs whenever the event fires, whatever the new state.
    ''' </summary>
    Private Sub rbSome_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If lsDetail.Items.Count > 0 Then
            For i As Integer = 0 To lsDetail.Items.Count - 1
                lsDetail.Items(i).Checked = False
            Next i
        End If
    End Sub
End Class
