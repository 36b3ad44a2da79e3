' Handles the lookup combo boxes, the vessel and reference pickers, and the container sub-detail
' list for this form. Each lookup combo follows one pattern: DropDown loads a "code | name" list
' and tries to reselect the typed code, KeyDown passes keys to DDLshowlist, and Leave and
' LostFocus re-query using the code part before the bar. Picker buttons set the shared
' sCaseSelectVSL, open a selection form modally, then read back sSeq or sReferenceNo and clear it.
' Each database step opens a connection through Conn and closes it when done. Sub-detail rows live
' only in lsSubDet, and column 6 of each row holds its sequence number.
Partial Public Class frmCLIS_ex
    Inherits System.Windows.Forms.Form

#Region " Private Sub Event "
    ''' <summary>
    ''' Fills the operator name and branch boxes from the shipagent row whose tax_id equals the
    ''' chosen operator; quotes in the value are doubled before it goes into the SQL literal.
    ''' </summary>
    Private Sub cbOperator_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOperator.SelectionChangeCommitted
        Dim sqlString As String = ""
        Dim dsData As New DataSet
        Dim dtTable As New DataTable
        '------ Check combobox is null ? value ------
        If IsDBNull(cbOperator.SelectedValue) = True Or cbOperator.SelectedValue.ToString = Nothing Then Exit Sub
        sqlString = _
        " Select shipagent_code,shipagent_name ,shipagent_branch  from shipagent " & _
        "Where tax_id = '" & Replace(cbOperator.SelectedValue.ToString, "'", "''") & "'"
        '------ Open Connection Ezyport ------
        SqlConn = Conn.OpenConnection("")
        ' SelectDataset names the result table "Type", which is the name the next line uses to
        ' find it.
        dsData = Conn.SelectDataset(sqlString, "Type", SqlConn)
        dtTable = dsData.Tables("Type")
        ' With several matching rows the last one fills the boxes; with none, both boxes keep
        ' their previous text.
        For Each SelectItem In dtTable.Rows
            txOptName.Text = SelectItem("shipagent_name").ToString
            txOptBranch.Text = SelectItem("shipagent_branch").ToString
        Next
        '------ Close Connection Ezyport ------
        Conn.CloseConnection(SqlConn)
    End Sub
    '---------------------- IMO_code --------------------------
    Private Sub cbIMOClass_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbIMOClass.DropDown
        Dim SqlString As String = ""

        ' An empty combo gets the full list; the Show column joins the code and the trimmed name
        ' with " | ", so code 3 shows as "3 | " followed by its name.
        If cbIMOClass.Text = "" Then
            SqlString = " Select imo_code+' | '+ ltrim(rtrim(imo_name)) as Show,imo_code  from imoclass "
            Call Set_Dropdown(SqlString, "imoclass", cbIMOClass, "Show", "imo_code")
        Else
            SqlString = " Select imo_code+' | '+ ltrim(rtrim(imo_name)) as Show,imo_code  from imoclass "
            Dim index As Integer
            Dim sValue As String = ""
            ' The typed text is looked up before the list is reloaded, and the value returned is
            ' then searched for as an exact item.
            sValue = SetCursorDDL(SqlString, "tbl_Port", " Where imo_code = '" & Replace(cbIMOClass.Text, "'", "''") & "'")
            Call Set_Dropdown(SqlString, "imoclass", cbIMOClass, "Show", "imo_code")
            ' With more than two items the search starts after item 1 and wraps round, so with 5
            ' items it checks 2, 3, 4, 0, 1; with two or fewer it starts from the top. Only an
            ' index above 0 is applied, so a match on item 0 never changes the selection.
            index = cbIMOClass.FindStringExact(sValue, If(cbIMOClass.Items.Count > 2, 1, -1))
            If index > 0 Then
                cbIMOClass.SelectedIndex = index
            End If

        End If

    End Sub
    Private Sub cbIMOClass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbIMOClass.KeyDown
        Call DDLshowlist(cbIMOClass, e)
    End Sub
    Private Sub cbIMOClass_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbIMOClass.LostFocus
        Dim Invalue(), SqlString As String
        SqlString = ""
        ' Split keeps the text before the first "|"; for "3 | name" that is "3 " with its trailing
        ' space, which SQL Server ignores in the equality test. Empty text gives a one-element
        ' array holding an empty string, so Invalue(0) always exists.
        Invalue = Split(cbIMOClass.Text, "|")
        SqlString = " Select imo_code from imoclass where imo_code = '" & Replace(Invalue(0), "'", "''") & "'"
        Call Set_Dropdown2(SqlString, "imoclass", cbIMOClass, "imo_code")

    End Sub
    '---------------------- end IMO_code --------------------------
    '---------------------- Shed_code --------------------------
    Private Sub cbShed_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed.DropDown
        Dim SqlString As String = ""

        If cbShed.Text = "" Then
            SqlString = " Select lodgement_code+' | '+lodgement_name as Show,lodgement_code  from port_lodgement "
            Call Set_Dropdown(SqlString, "port_lodgement", cbShed, "Show", "lodgement_code")
        Else
            SqlString = " Select lodgement_code+' | '+lodgement_name as Show,lodgement_code  from port_lodgement "
            Dim index As Integer
            Dim sValue As String = ""
            sValue = SetCursorDDL(SqlString, "tbl_Port", " Where lodgement_code = '" & Replace(cbShed.Text, "'", "''") & "'")
            Call Set_Dropdown(SqlString, "port_lodgement", cbShed, "Show", "lodgement_code")
            ' Same exact-match rules as the IMO class list: more than two items start the search
            ' after item 1, and a match on item 0 is not applied.
            index = cbShed.FindStringExact(sValue, If(cbShed.Items.Count > 2, 1, -1))
            If index > 0 Then
                cbShed.SelectedIndex = index
            End If

        End If
    End Sub
    Private Sub cbShed_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbShed.KeyDown
        Call DDLshowlist(cbShed, e)
    End Sub
    ''' <summary>
    ''' Leave fires before LostFocus, so this check runs first, and cbShed_LostFocus then repeats
    ''' the lookup on whatever text this handler leaves.
    ''' </summary>
    Private Sub cbShed_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed.Leave
        Dim Invalue(), SqlString As String
        SqlString = ""
        ' Empty text skips both the lookup and the validation, so a blank shed is accepted here.
        If cbShed.Text <> "" Then
            Invalue = Split(cbShed.Text, "|")
            SqlString = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(Invalue(0), "'", "''") & "'"
            Call Set_Dropdown2(SqlString, "port_lodgement", cbShed, "lodgement_code")

            ' ValidateShed gets the whole combo text, not just the code part; when it fails, the
            ' text is cleared and SelectAgain is called on the combo.
            Dim sValid As Boolean = ValidateShed(cbShed.Text)
            If sValid = True Then
            Else
                MessageBox.Show("ไม่พบ Shed No นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
                cbShed.Text = ""
                SelectAgain(cbShed)
            End If

        Else

        End If
    End Sub
    Private Sub cbShed_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed.LostFocus
        Dim Invalue(), SqlString As String
        SqlString = ""
        Invalue = Split(cbShed.Text, "|")
        SqlString = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(Invalue(0), "'", "''") & "'"
        Call Set_Dropdown2(SqlString, "port_lodgement", cbShed, "lodgement_code")
    End Sub
    '---------------------- end  --------------------------
    '---------------------- un_code --------------------------
    Private Sub cbUNNo_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbUNNo.DropDown
        Dim SqlString As String = ""

        If cbUNNo.Text = "" Then
            SqlString = " Select un_code+' | '+un_name as Show,un_code  from unclass "
            Call Set_Dropdown(SqlString, "unclass", cbUNNo, "Show", "un_code")
        Else
            SqlString = " Select un_code+' | '+un_name as Show,un_code  from unclass "
            Dim index As Integer
            Dim sValue As String = ""
            sValue = SetCursorDDL(SqlString, "tbl_Port", " Where un_code = '" & Replace(cbUNNo.Text, "'", "''") & "'")
            Call Set_Dropdown(SqlString, "unclass", cbUNNo, "Show", "un_code")
            index = cbUNNo.FindStringExact(sValue, If(cbUNNo.Items.Count > 2, 1, -1))
            If index > 0 Then
                cbUNNo.SelectedIndex = index
            End If

        End If
    End Sub
    Private Sub cbUNNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbUNNo.KeyDown
        Call DDLshowlist(cbUNNo, e)
    End Sub
    ''' <summary>
    ''' Only digits, Backspace and Enter reach the combo; any other key, such as "A" or "|", is
    ''' swallowed, a numbers-only warning is shown and focus stays on the combo. Text picked from
    ''' the list can still contain " | ", because it does not pass through KeyPress.
    ''' </summary>
    Private Sub cbUNNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbUNNo.KeyPress
        Select Case Asc(UCase(e.KeyChar))
            Case Asc("0") To Asc("9"), Asc(vbBack), Asc(vbCr)
                e.Handled = False        'รับค่า
            Case Else
                e.Handled = True
                MessageBox.Show("กรุณาระบุข้อมูลเป็นตัวเลขเท่านั้น")
                cbUNNo.Select()
        End Select
    End Sub
    ''' <summary>
    ''' Leave and LostFocus run the same un_code lookup, so moving focus away runs it twice, Leave
    ''' first.
    ''' </summary>
    Private Sub cbUNNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbUNNo.Leave
        Dim Invalue(), SqlString As String
        SqlString = ""
        Invalue = Split(cbUNNo.Text, "|")
        SqlString = " Select un_code from unclass where un_code = '" & Replace(Invalue(0), "'", "''") & "'"
        Call Set_Dropdown2(SqlString, "unclass", cbUNNo, "un_code")
    End Sub
    Private Sub cbUNNo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbUNNo.LostFocus
        Dim Invalue(), SqlString As String
        SqlString = ""
        Invalue = Split(cbUNNo.Text, "|")
        SqlString = " Select un_code from unclass where un_code = '" & Replace(Invalue(0), "'", "''") & "'"
        Call Set_Dropdown2(SqlString, "unclass", cbUNNo, "un_code")
    End Sub

    ''' <summary>
    ''' sCaseSelectVSL is set before the modal vessel picker opens; afterwards a non-empty sSeq is
    ''' taken as the chosen vessel_edi row. sSeq is cleared at the end, so a later click never
    ''' reuses it.
    ''' </summary>
    Private Sub btVessel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btVessel.Click
        sCaseSelectVSL = "CLIS"
        frmSelectVessel.ShowDialog()
        If sSeq <> "" Then

            Dim sqlString As String = ""
            Dim dsData As New DataSet
            Dim dtTable As New DataTable
            ' sSeq goes into the SQL without quotes, so it has to be a numeric seq_no.
            sqlString = " Select * from vessel_edi Where seq_no = " & sSeq

            '------ Open Connection Ezyport ------
            SqlConn = Conn.OpenConnection("")
            dsData = Conn.SelectDataset(sqlString, "vessel_edi", SqlConn)
            dtTable = dsData.Tables("vessel_edi")
            '------ Close Connection Ezyport ------
            Conn.CloseConnection(SqlConn)
            For Each SelectItem In dtTable.Rows

                Dim sqlshipagent As String = ""
                txCallsign.Text = SelectItem("callsign").ToString
                Dim ProcessInd As String = ""
                ' Indicator "22" shows EXPORT; any other value, including an empty one, shows
                ' IMPORT.
                If SelectItem("processing_indicator").ToString = "22" Then ProcessInd = "EXPORT" Else ProcessInd = "IMPORT"

                txProcessing.Text = ProcessInd
                txShipCode.Text = SelectItem("shipagent_code").ToString

                Dim dsData1 As New DataSet
                Dim dtTable1 As New DataTable
                ' A second query for each vessel row fetches the ship agent's name by its code; if
                ' several agents match, the last name wins.
                sqlshipagent = " Select * from shipagent where shipagent_code = '" & Replace(SelectItem("shipagent_code").ToString, "'", "''") & "'"

                '------ Open Connection ZenneLin ------
                SqlConn = Conn.OpenConnection("")
                dsData1 = Conn.SelectDataset(sqlshipagent, "shipagent", SqlConn)
                dtTable1 = dsData1.Tables("shipagent")

                For Each shipagent In dtTable1.Rows
                    txShipagentName.Text = shipagent("shipagent_name").ToString
                Next

                '------ Close Connection ZenneLin ------

                Conn.CloseConnection(SqlConn)

                txShipagentId.Text = SelectItem("shipagent_tax_id").ToString
                txShipBranch.Text = SelectItem("shipagent_branch").ToString
                txUserId.Text = SelectItem("user_id").ToString
                txVoy.Text = SelectItem("voyage").ToString
                ' arrival_date is read through its string form; an empty value makes CDate throw,
                ' and nothing in this handler catches it.
                dtpArrival.Value = CDate(SelectItem("arrival_date").ToString)
                txRCNNo.Text = SelectItem("received_ctrn_no").ToString
                txBerthNo.Text = SelectItem("berth_no").ToString

            Next
            Conn.CloseConnection(SqlConn)

        End If
        sSeq = ""
    End Sub

#End Region
#Region "Button Add Sub"
    ''' <summary>
    ''' Required fields are checked in this order: Container No, Rack No, Container Weight, Rack
    ''' Type Desc. The first empty one gets focus and nothing is added.
    ''' </summary>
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
        ' An empty txSDSeq means add mode. A filled one means an existing row is being edited, and
        ' the shared indexUpdate picks which row is overwritten.
        If txSDSeq.Text = "" Then
            ' A new line gets the number after the highest sequence listed, e.g. lines 1, 2 and 4
            ' give "5".
            txSDSeq.Text = NextSubSeq()
            ' Column 0 is left blank; columns 1 to 6 hold the reference, container, rack, weight,
            ' rack description and sequence, and NextSubSeq relies on this layout for column 6.
            AnyData = New String() {"", txRefNo.Text, txContainerNo.Text, txRackNo.Text, txtContWt.Text, txRackDesc.Text, txSDSeq.Text}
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
        ' Clearing txSDSeq returns the form to add mode; the container and reference numbers are
        ' kept, so more racks can be added to the same container.
        emptySDetail()

    End Sub
    Private Sub emptySDetail()
        txRackNo.Text = ""
        txtContWt.Text = ""
        txRackDesc.Text = ""
        txSDSeq.Text = ""

    End Sub
    ''' <summary>
    ''' Val reads the leading number in column 6, so "3a" counts as 3 and non-numeric text counts as
    ''' 0; an empty list gives 1.
    ''' </summary>
    Private Function NextSubSeq() As Integer
        Dim maxSeq As Integer = 0
        For Each item As ListViewItem In lsSubDet.Items
            If Val(item.SubItems(6).Text) > maxSeq Then maxSeq = CInt(Val(item.SubItems(6).Text))
        Next
        Return maxSeq + 1
    End Function
    ''' <summary>
    ''' Only the first selected row is removed, and the remaining rows keep their numbers: deleting
    ''' row 2 of 1, 2, 3 leaves 1 and 3, and the next add gets 4.
    ''' </summary>
    Private Sub btnDelSub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelSub.Click
        If lsSubDet.SelectedItems.Count > 0 Then
            lsSubDet.SelectedItems(0).Remove()
            emptySDetail()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Needs a selected container record; clears the container number, its old value and the four
    ''' status boxes, while every other field keeps its value.
    ''' </summary>
    Private Sub btCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCopy.Click
        If lsCLIS.SelectedItems.Count <= 0 Then
            MsgBox("กรุณาเลือก Containner Record ก่อนทำการ Copy")
        Else
            txContainerNo.Text = ""
            txContainerNo_old.Text = ""
            txStatus.Text = ""
            txStatus_bkk.Text = ""
            txStatus_lcb.Text = ""
            txStatus_md.Text = ""

        End If
    End Sub
    ''' <summary>
    ''' Uses the same picker handshake as btVessel, but through frmSelectdata and sReferenceNo; a
    ''' chosen reference loads the header fields and the grid and enables btEditH.
    ''' </summary>
    Private Sub btEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btEdit.Click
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
        ' ExecuteScalar returns Nothing when no row matches, and Convert.ToString turns that, or a
        ' DBNull, into an empty string, so the box is cleared instead of the call failing.
        If sReferenceNo <> "" Then
            Try
                SqlConn = Conn.OpenConnection("")
                Dim cmd As New System.Data.SqlClient.SqlCommand("Select received_ctrn_no From cusrep_edi Where reference_no = @reference_no", SqlConn)
                cmd.Parameters.AddWithValue("@reference_no", sReferenceNo)
                txRCNNo.Text = Convert.ToString(cmd.ExecuteScalar())
                Conn.CloseConnection(SqlConn)
            Catch ex As Exception
                ' On failure the full exception text is shown, and the connection is still closed.
                MsgBox(ex.ToString)
                Conn.CloseConnection(SqlConn)
            End Try
        End If
        sReferenceNo = ""
    End Sub

    Private Sub btDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDel.Click
        If lsCLIS.SelectedItems.Count <= 0 Then
            MsgBox("กรุณาเลือก Container Record ก่อนทำการ Delete")
        Else
            ' The delete runs only on Yes and removes every baplie_bl_edi row with this reference
            ' number and container number.
            If MessageBox.Show("ต้องการลบ Container No. : " & txContainerNo.Text & " ใช่ไหม  [Yes/No] ?", "Warning !!!", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                Try

                    SqlConn = Conn.OpenConnection("")
                    Dim sSQL As String = "Delete From baplie_bl_edi where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "' and container_no = '" & Replace(txContainerNo.Text, "'", "''") & "'"
                    Conn.Update_Insert_Delete_Data(sSQL, SqlConn)
                    MsgBox("Delete Success")
                    EmptyField()
                    emptySDetail()
                    ' The fields are cleared and UpdateSeqNo runs before Set_DataGrid, so the grid
                    ' is reloaded after both the delete and that update.
                    UpdateSeqNo()
                    Set_DataGrid(txRefNo.Text)
                    Conn.CloseConnection(SqlConn)
                Catch ex As Exception
                    MsgBox("Delete Unsuccess : " & ex.ToString())
                    Conn.CloseConnection(SqlConn)
                End Try
            Else

            End If
        End If
    End Sub
    Private Sub btClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub
End Class
