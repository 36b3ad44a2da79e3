' Event handlers for the container list form: three code lookup combo boxes (IMO class, shed and
' UN number), and the buttons that pick a vessel or reference, build the sub-detail list, copy,
' delete and close. Each combo loads a "code | name" query when it drops down. When it loses
' focus, it sends only the text before the bar back through Set_Dropdown2 with a code-only query.
' The picker buttons set sCaseSelectVSL before opening a selection dialog, then read sSeq or
' sReferenceNo and clear it, so an empty value on the next pass means nothing was picked. The
' sub-detail list keeps its sequence in column 6, which NextSubSeq reads and btnAddSub_Click
' writes.
Imports eman

Partial Public Class frmCLIS
    Inherits System.Windows.Forms.Form

    Private Sub cbIMOClass_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbIMOClass.DropDown
        Dim wSQL As String = ""
        ' With no text typed, the list is simply loaded. Otherwise the typed code is first passed
        ' to SetCursorDDL as a Where clause, and its result is used to reselect the matching entry
        ' after the reload.
        If cbIMOClass.Text = "" Then
            wSQL = " Select imo_code+' | '+ ltrim(rtrim(imo_name)) as Show,imo_code  from imoclass "
            Set_Dropdown(wSQL, "imoclass", cbIMOClass, "Show", "imo_code")
        Else

            wSQL = " Select imo_code+' | '+ ltrim(rtrim(imo_name)) as Show,imo_code  from imoclass "
            Dim wTemp As String = ""
            ' Single quotes are doubled, so a typed code such as 3'A becomes 3''A and the SQL
            ' literal stays closed.
            wTemp = SetCursorDDL(wSQL, "tbl_Port", " Where imo_code = '" & Me.cbIMOClass.Text.Replace("'", "''") & "'")

            Set_Dropdown(wSQL, "imoclass", cbIMOClass, "Show", "imo_code")

            ' With more than two items, the search starts after index 1. With two or fewer it
            ' starts at -1, which is the top of the list. A result of 0 or -1 leaves the selection
            ' as it is, because only a positive index is applied.
            Dim iFindText As Integer = cbIMOClass.FindStringExact(wTemp, If(cbIMOClass.Items.Count > 2, 1, -1))
            If iFindText > 0 Then
                Me.cbIMOClass.SelectedIndex = iFindText
            End If
        End If
    End Sub

    Private Sub cbIMOClass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbIMOClass.KeyDown
        Call DDLshowlist(cbIMOClass, e)
    End Sub

    Private Sub cbIMOClass_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbIMOClass.LostFocus

        Dim wText As String()
        Dim wSQL As String = ""
        ' The part before the bar is the code. For example, "3 | Flammable" gives "3 " with its
        ' trailing space, and plain typed text with no bar is used whole. Empty text gives a
        ' single empty element, so wText(0) always exists.
        wText = Split(cbIMOClass.Text, "|")
        wSQL = " Select imo_code from imoclass where imo_code = '" & wText(0).Replace("'", "''") & "'"
        Set_Dropdown2(wSQL, "imoclass", cbIMOClass, "imo_code")
    End Sub

    ''' <summary>
    ''' Follows the same reload-and-reselect steps as cbIMOClass_DropDown, using lodgement_code from
    ''' port_lodgement.
    ''' </summary>
    Private Sub cbShed_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed.DropDown
        Dim wSQL As String = ""
        If cbShed.Text = "" Then
            wSQL = " Select lodgement_code+' | '+lodgement_name as Show,lodgement_code  from port_lodgement "
            Set_Dropdown(wSQL, "port_lodgement", cbShed, "Show", "lodgement_code")
        Else

            wSQL = " Select lodgement_code+' | '+lodgement_name as Show,lodgement_code  from port_lodgement "
            Dim wTemp As String = ""
            wTemp = SetCursorDDL(wSQL, "tbl_Port", " Where lodgement_code = '" & Me.cbShed.Text.Replace("'", "''") & "'")

            Set_Dropdown(wSQL, "port_lodgement", cbShed, "Show", "lodgement_code")

            Dim iFindText As Integer = cbShed.FindStringExact(wTemp, If(cbShed.Items.Count > 2, 1, -1))
            If iFindText > 0 Then
                Me.cbShed.SelectedIndex = iFindText
            End If
        End If
    End Sub

    Private Sub cbShed_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbShed.KeyDown
        Call DDLshowlist(cbShed, e)
    End Sub

    ''' <summary>
    ''' Runs only when the combo has text. After Set_Dropdown2 has run, the resulting text is
    ''' checked with ValidateShed. On failure the user is warned that the shed number is not in the
    ''' database, the text is cleared, and focus goes back through SelectAgain.
    ''' </summary>
    Private Sub cbShed_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed.Leave
        Dim wText As String()
        Dim wSQL As String = ""
        If cbShed.Text <> "" Then
            wText = Split(cbShed.Text, "|")
            wSQL = " Select lodgement_code from port_lodgement where lodgement_code = '" & wText(0).Replace("'", "''") & "'"
            Set_Dropdown2(wSQL, "port_lodgement", cbShed, "lodgement_code")
            If ValidateShed(cbShed.Text) = True Then
            Else

                MessageBox.Show("ไม่พบ Shed No นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
                cbShed.Text = ""
                SelectAgain(cbShed)
            End If
        Else
        End If
    End Sub

    ''' <summary>
    ''' Also runs the code-only lookup, as the Leave handler does. Unlike Leave, it runs even when
    ''' the text is empty and does no validation.
    ''' </summary>
    Private Sub cbShed_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed.LostFocus
        Dim wText As String()
        Dim wSQL As String = ""
        wText = Split(cbShed.Text, "|")
        wSQL = " Select lodgement_code from port_lodgement where lodgement_code = '" & wText(0).Replace("'", "''") & "'"
        Set_Dropdown2(wSQL, "port_lodgement", cbShed, "lodgement_code")

    End Sub

    ''' <summary>
    ''' Follows the same reload-and-reselect steps as cbIMOClass_DropDown, using un_code from
    ''' unclass.
    ''' </summary>
    Private Sub cbUNNo_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbUNNo.DropDown
        Dim wSQL As String = ""
        If cbUNNo.Text = "" Then
            wSQL = " Select un_code+' | '+un_name as Show,un_code  from unclass "
            Set_Dropdown(wSQL, "unclass", cbUNNo, "Show", "un_code")
        Else

            wSQL = " Select un_code+' | '+un_name as Show,un_code  from unclass "
            Dim wTemp As String = ""
            wTemp = SetCursorDDL(wSQL, "tbl_Port", " Where un_code = '" & Me.cbUNNo.Text.Replace("'", "''") & "'")

            Set_Dropdown(wSQL, "unclass", cbUNNo, "Show", "un_code")

            Dim iFindText As Integer = cbUNNo.FindStringExact(wTemp, If(cbUNNo.Items.Count > 2, 1, -1))
            If iFindText > 0 Then
                Me.cbUNNo.SelectedIndex = iFindText
            End If
        End If
    End Sub

    Private Sub cbUNNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbUNNo.KeyDown
        Call DDLshowlist(cbUNNo, e)
    End Sub

    Private Sub cbUNNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbUNNo.KeyPress
        ' Only the digits 0–9 (48–57), Backspace (8) and Enter (13) get through. Any other key is
        ' suppressed, and a numbers-only message is shown. Calling UCase first does not change the
        ' digit test.
        Dim KeyAscii As Integer = Asc(UCase(e.KeyChar))
        Dim Tmp As Integer
        Select Case KeyAscii
            Case 48 To 57
                Tmp = 1
            Case Else
                Tmp = 0
        End Select
        If Tmp <> 0 Then
            e.Handled = False
        Else
            Select Case KeyAscii
                Case 8, 13 : e.Handled = False
                Case Else : e.Handled = True : MessageBox.Show("กรุณาระบุข้อมูลเป็นตัวเลขเท่านั้น") : cbUNNo.Select()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Leave and LostFocus both send the same code-only query, taking the text before the bar.
    ''' </summary>
    Private Sub cbUNNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbUNNo.Leave
        Dim wText As String()
        Dim wSQL As String = ""
        wText = Split(cbUNNo.Text, "|")
        wSQL = " Select un_code from unclass where un_code = '" & wText(0).Replace("'", "''") & "'"
        Set_Dropdown2(wSQL, "unclass", cbUNNo, "un_code")
    End Sub

    Private Sub cbUNNo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbUNNo.LostFocus
        Dim wText As String()
        Dim wSQL As String = ""
        wText = Split(cbUNNo.Text, "|")
        wSQL = " Select un_code from unclass where un_code = '" & wText(0).Replace("'", "''") & "'"
        Set_Dropdown2(wSQL, "unclass", cbUNNo, "un_code")
    End Sub

    Private Sub btVessel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btVessel.Click
        ' sCaseSelectVSL tells the shared selection dialog which form is calling. It must be set
        ' before ShowDialog.
        sCaseSelectVSL = "CLIS"
        frmSelectVessel.ShowDialog()
        ' sSeq is filled by the dialog only when a vessel is picked. It is reset to "" at the end
        ' so a later cancel is not mistaken for a pick.
        If sSeq <> "" Then
            Dim wDs As New DataSet, wDt As New DataTable
            Dim wSQL As String
            ' seq_no is placed in the SQL without quotes, so sSeq must be numeric text.
            wSQL = " Select * from vessel_edi Where seq_no = " & sSeq
            SqlConn = Conn.OpenConnection("")
            wDs = Conn.SelectDataset(wSQL, "vessel_edi", SqlConn)
            wDt = wDs.Tables("vessel_edi")
            Conn.CloseConnection(SqlConn)

            ' If several rows come back, each one overwrites the fields, so the last row wins.
            For Each dr As Object In wDt.Rows
                Dim wsTemp As String = ""
                txCallsign.Text = dr("callsign").ToString
                txProcessing.Text = dr("processing_indicator").ToString
                txShipCode.Text = dr("shipagent_code").ToString

                'Select shipagent and update data to field
                Dim wDs1 As New DataSet, wDt1 As New DataTable
                Dim wSql1 As String
                ' The ship agent name is looked up separately by code. If no shipagent row is
                ' found, txShipagentName keeps its earlier text.
                wSql1 = " Select * from shipagent where shipagent_code = '" & dr("shipagent_code").ToString.Replace("'", "''") & "'"
                SqlConn = Conn.OpenConnection("")
                wDs1 = Conn.SelectDataset(wSql1, "shipagent", SqlConn)
                wDt1 = wDs1.Tables("shipagent")
                For Each dr1 As Object In wDt1.Rows
                    txShipagentName.Text = dr1("shipagent_name").ToString
                Next
                Conn.CloseConnection(SqlConn)
                txShipagentId.Text = dr("shipagent_tax_id").ToString
                txShipBranch.Text = dr("shipagent_branch").ToString
                txUserId.Text = dr("user_id").ToString
                txVoy.Text = dr("voyage").ToString
                ' arrival_date goes through its string form and CDate, so it must hold text that
                ' CDate can parse.
                dtpArrival.Value = CDate(dr("arrival_date").ToString)
                txRCNNo.Text = dr("received_ctrn_no").ToString
                txBerthNo.Text = dr("berth_no").ToString
            Next
            Conn.CloseConnection(SqlConn)
        End If
        sSeq = ""

    End Sub

    Private Sub btnAddSub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddSub.Click
        If txContainerNo.Text = "" Then
            MsgBox("กรุณาบันทึกค่า Container No. ก่อน Add Container List ")
            txContainerNo.Select()
            Exit Sub
        End If
        If txRackNo.Text = "" Then
            MsgBox("กรุณาบันทึกค่า Rack No. ก่อน Add Container List ")
            txRackNo.Select()
            Exit Sub
        End If
        If txtContWt.Text = "" Then
            MsgBox("กรุณาบันทึกค่า Container Weight ก่อน Add Container List ")
            txtContWt.Select()
            Exit Sub
        End If
        If txRackDesc.Text = "" Then
            MsgBox("กรุณาบันทึกค่า Rack Type Desc. ก่อน Add Container List ")
            txRackDesc.Select()
            Exit Sub
        End If
        ' An empty txSDSeq means a new line. Its sequence is one past the highest listed, e.g.
        ' lines 1, 2 and 4 give "5". A filled txSDSeq means the row at indexUpdate is edited
        ' instead, and that index must point at an existing row.
        If txSDSeq.Text = "" Then
            txSDSeq.Text = NextSubSeq()
            ' Column order is blank, reference, container, rack, weight, description, then
            ' sequence. NextSubSeq and the edit branch below rely on the sequence being at index
            ' 6.
            AnyData = {"", txRefNo.Text, txContainerNo.Text, txRackNo.Text, txtContWt.Text, txRackDesc.Text, txSDSeq.Text}
            wItem = New ListViewItem(AnyData)
            lsSubDet.Items.Add(wItem)
        Else
            lsSubDet.Items(CInt(indexUpdate)).SubItems(1).Text = txRefNo.Text
            lsSubDet.Items(CInt(indexUpdate)).SubItems(2).Text = txContainerNo.Text
            lsSubDet.Items(CInt(indexUpdate)).SubItems(3).Text = txRackNo.Text
            lsSubDet.Items(CInt(indexUpdate)).SubItems(4).Text = txtContWt.Text
            lsSubDet.Items(CInt(indexUpdate)).SubItems(5).Text = txRackDesc.Text
            lsSubDet.Items(CInt(indexUpdate)).SubItems(6).Text = txSDSeq.Text
        End If
        emptySDetail()
    End Sub
    ''' <summary>
    ''' Clears only the rack-level fields. The container number and reference stay, so the next line
    ''' added carries the same container. Clearing txSDSeq also switches btnAddSub_Click back to
    ''' adding a new line.
    ''' </summary>
    Private Sub emptySDetail()
        txRackNo.Text = ""
        txtContWt.Text = ""
        txRackDesc.Text = ""
        txSDSeq.Text = ""
    End Sub
    ''' <summary>
    ''' Val turns non-numeric or empty sequence text into 0. An empty list returns 1, and sequences
    ''' 2 and "x" give 3.
    ''' </summary>
    Private Function NextSubSeq() As Integer
        Dim maxSeq As Integer = 0
        For Each item As ListViewItem In lsSubDet.Items
            If Val(item.SubItems(6).Text) > maxSeq Then maxSeq = CInt(Val(item.SubItems(6).Text))
        Next
        Return maxSeq + 1
    End Function

    Private Sub btnDelSub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelSub.Click
        If lsSubDet.SelectedItems.Count > 0 Then
            ' Removes only the first selected row, and only from the list. Nothing is written to
            ' the database here.
            lsSubDet.SelectedItems(0).Remove()
            emptySDetail()
        End If

    End Sub

    ''' <summary>
    ''' A record must be selected in lsCLIS first. Only the container numbers and the status fields
    ''' are cleared, and every other value on the form stays filled in.
    ''' </summary>
    Private Sub btCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCopy.Click
        If lsCLIS.SelectedItems.Count <= 0 Then
            MsgBox("กรุณาเลือก Containner Record ก่อนทำการ Copy")
            Exit Sub
        Else
            txContainerNo.Text = ""
            txContainerNo_old.Text = ""
            txStatus.Text = ""
            txStatus_bkk.Text = ""
            txStatus_lcb.Text = ""
            txStatus_md.Text = ""
        End If
    End Sub

    Private Sub btEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEdit.Click
        ' Uses the same hand-off as btVessel_Click: frmSelectdata sets sReferenceNo when a record
        ' is picked. The record then fills the form and the grid, and btEditH is turned on.
        sCaseSelectVSL = "CLIS"
        frmSelectdata.ShowDialog()
        If sReferenceNo <> "" Then
            SetDataToUI(sReferenceNo)
            Set_DataGrid(sReferenceNo)
            btEditH.Enabled = True
        End If
        sReferenceNo = ""
    End Sub

    Private Sub btSRcn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSRcn.Click
        ' "...." takes the received control number of a vessel schedule (CUSREP) picked from the list.
        sCaseSelectVSL = "VSED"
        frmSelectdata.ShowDialog()
        If sReferenceNo <> "" Then
            Try
                SqlConn = Conn.OpenConnection("")
                Dim cmd As New System.Data.SqlClient.SqlCommand("Select received_ctrn_no From cusrep_edi Where reference_no = @reference_no", SqlConn)
                cmd.Parameters.AddWithValue("@reference_no", sReferenceNo)
                ' ExecuteScalar gives Nothing when no row matches, and DBNull when the column is
                ' null. Convert.ToString turns both into "", so the box is cleared rather than an
                ' error being raised.
                txRCNNo.Text = Convert.ToString(cmd.ExecuteScalar())
                Conn.CloseConnection(SqlConn)
            Catch ex As Exception
                ' The connection is closed on failure as well, matching the close on the success
                ' path.
                MsgBox(ex.ToString)
                Conn.CloseConnection(SqlConn)
            End Try
        End If
        sReferenceNo = ""
    End Sub

    Private Sub btDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDel.Click
        ' The selection check only requires that a row is selected. The rows deleted are chosen by
        ' txRefNo and txContainerNo, and every baplie_bl_edi row matching both values is removed.
        If lsCLIS.SelectedItems.Count <= 0 Then
            MsgBox("กรุณาเลือก Container Record ก่อนทำการ Delete")
            Exit Sub
        Else
            If MessageBox.Show("ต้องการลบ Container No. : " + txContainerNo.Text + " ใช่ไหม  [Yes/No] ?", "Warning !!!", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                Try
                    SqlConn = Conn.OpenConnection("")
                    Dim sSql As String = "Delete From baplie_bl_edi where reference_no = '" & txRefNo.Text.Replace("'", "''") & "' and container_no = '" & txContainerNo.Text.Replace("'", "''") & "'"
                    Call Conn.Update_Insert_Delete_Data(sSql, SqlConn)
                    MsgBox("Delete Success")
                    ' After the delete, the fields are cleared and sequence numbers are updated.
                    ' The grid is then reloaded for the same reference from txRefNo, before the
                    ' connection is closed.
                    EmptyField()
                    emptySDetail()
                    UpdateSeqNo()
                    Set_DataGrid(txRefNo.Text)
                    Conn.CloseConnection(SqlConn)
                Catch ex As Exception
                    MsgBox("Delete Unsuccess : " + ex.ToString)
                    Conn.CloseConnection(SqlConn)
                End Try

            End If
        End If
    End Sub

    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Close()
    End Sub
End Class
