' Event handlers for the form's operator lookup, package and weight unit boxes, record picking and
' list selection. Each handler builds a query, runs it through the shared Conn helper and the
' form-level SqlConn, and copies the resulting columns into text boxes. Picking a record goes
' through frmSelectdata. sCaseSelectVSL is set before the modal dialog opens, sReferenceNo is read
' after it closes, and sReferenceNo is then cleared. Unit boxes are looked up and checked when
' focus leaves them, and focus is sent back to the box when the check fails.
Partial Public Class frmSOAMAN
    Inherits System.Windows.Forms.Form

    Private Sub cbOperator_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOperator.SelectionChangeCommitted
        Dim sSql As String = "" ' -- เก็บ statement ที่จะใช้ query ข้อมูล
        Dim objMySet As New DataSet() ' -- เก็บ dataset ที่ตอบกลับมาจาก method select
        Dim objMyTable As New DataTable
        ' Stops early when the committed selection carries no value, so no lookup runs.
        If IsDBNull(cbOperator.SelectedValue) Or cbOperator.SelectedValue.ToString = Nothing Then Exit Sub

        ' Single quotes are doubled so a tax id such as O'Neil stays inside the string literal.
        sSql = " Select shipagent_code,shipagent_name ,shipagent_branch  from shipagent Where tax_id = '" & Replace(cbOperator.SelectedValue.ToString, "'", "''") & "'"

        SqlConn = Conn.OpenConnection("")
        ' -- select to dataset
        objMySet = Conn.SelectDataset(sSql, "Type", SqlConn)
        objMyTable = objMySet.Tables("Type")
        ' Each row overwrites the three boxes, so if two agents share a tax id the second row's
        ' values remain.
        For Each row In objMyTable.Rows
            txOpname.Text = row("shipagent_name").ToString
            txOpBranch.Text = row("shipagent_branch").ToString
            txAgent.Text = row("shipagent_code").ToString
        Next
        Conn.CloseConnection(SqlConn)
    End Sub

    Private Sub cbPUnit_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPUnit.DropDown
        Dim TSQL As String = "" ' -- ข้อความ sql เก็บ statement 
        Dim row As Integer
        Dim ddlData As String
        If cbPUnit.Text = "" Then
            ' -- กำหนดข้อความ sql
            TSQL = " Select G_UNITC+' | '+G_UNITN as Show,G_UNITC  from RFPKG "

            ' -- เรียกใช้ method
            Set_Dropdown(TSQL, "unit", cbPUnit, "Show", "G_UNITC")
        Else
            ' -- กำหนดข้อความ sql
            TSQL = " Select G_UNITC+' | '+G_UNITN as Show,G_UNITC  from RFPKG "
            ddlData = ""
            ' Looks up the display text ("code | name") for the code already typed in the box, so
            ' the matching item can be reselected after the list is rebuilt.
            ddlData = SetCursorDDL(TSQL, "tbl_Port", " Where G_UNITC = '" & Replace(cbPUnit.Text, "'", "''") & "'")
            Set_Dropdown(TSQL, "unit", cbPUnit, "Show", "G_UNITC")
            ' With more than two items the search starts after index 1 and wraps around; otherwise
            ' it searches from the start.
            row = cbPUnit.FindStringExact(ddlData, If(cbPUnit.Items.Count > 2, 1, -1))
            ' A match at index 0 is not applied; only indexes above zero change the selection.
            If row > 0 Then cbPUnit.SelectedIndex = row
        End If
    End Sub

    Private Sub cbPUnit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbPUnit.KeyDown
        DDLshowlist(cbPUnit, e)
    End Sub

    Private Sub cbGUnit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbGUnit.KeyDown
        DDLshowlist(cbGUnit, e)
    End Sub

    Private Sub cbGUnit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGUnit.Leave
        'ต้องการที่จะ Focus Weight Unit ก่อน
        If ValidateWT(cbGUnit.Text) Then
            'ให้ Focus ไปที่ Textbox Package
        Else
            ' On an unknown weight unit the text is kept and focus returns to the box.
            MessageBox.Show("ไม่พบ Weight Unit นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
            'ต้องการให้ Focus กลับมาที่ Weight Unit Textbox
            SelectAgain(cbGUnit)
        End If
    End Sub

    Private Sub cbGUnit_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGUnit.LostFocus

    End Sub

    Private Sub cbPUnit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPUnit.Leave
        Dim Data() As String
        Dim lSql As String = "" ' -- เก็บ statement ที่จะใช้ query ข้อมูล
        ' The part before the first "|" is taken as the unit code: "BX | BOX" gives "BX ", and
        ' empty text gives a single empty element.
        Data = Split(cbPUnit.Text, "|")
        lSql = " Select G_UNITC from RFPKG where G_UNITC = '" & Replace(Data(0), "'", "''") & "'"
        Set_Dropdown2(lSql, "unit", cbPUnit, "G_UNITC")
        'ต้องการที่จะ Focus จากตรง Package ก่อน
        If ValidatePack(cbPUnit.Text) Then
            'ให้ Focus ไปที่ Textbox RollNo
        Else
            MessageBox.Show("ไม่พบ Package Unit นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
            'ต้องการให้ Focus ย้อนกลับไปที่ Package
            cbPUnit.Text = ""
            SelectAgain(cbPUnit)
        End If
    End Sub

    ''' <summary>
    ''' Repeats the lookup from the Leave handler, so it also runs when focus moves in an order
    ''' where LostFocus fires.
    ''' </summary>
    Private Sub cbPUnit_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPUnit.LostFocus
        Dim Data() As String
        Dim lSql As String = "" ' -- เก็บ statement ที่จะใช้ query ข้อมูล
        Data = Split(cbPUnit.Text, "|")
        lSql = " Select G_UNITC from RFPKG where G_UNITC = '" & Replace(Data(0), "'", "''") & "'"
        Set_Dropdown2(lSql, "unit", cbPUnit, "G_UNITC")
    End Sub

    Private Sub btEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btEdit.Click
        ' Sets the selection mode that frmSelectdata is opened with; the chosen reference comes
        ' back through sReferenceNo.
        sCaseSelectVSL = "SAOPER"
        frmSelectdata.ShowDialog()
        If sReferenceNo <> "" Then
            ' Fills the header fields and then the grid for the chosen reference, and enables
            ' header editing only after a successful pick.
            SetDataToUI(sReferenceNo)
            Set_DataGrid(sReferenceNo)
            btEditH.Enabled = True
        End If
        ' Cleared so that a later dialog closed without a choice is not mistaken for this one.
        sReferenceNo = ""
    End Sub

    Private Sub btRCV_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btRCV.Click
        ' "..." takes the received control number of a vessel schedule (CUSREP) picked from the list.
        sCaseSelectVSL = "VSED"
        frmSelectdata.ShowDialog()
        If sReferenceNo <> "" Then
            Try
                SqlConn = Conn.OpenConnection("")
                ' Passes the reference number as a parameter instead of building it into the SQL
                ' text.
                Dim cmd As New System.Data.SqlClient.SqlCommand("Select received_ctrn_no From cusrep_edi Where reference_no = @reference_no", SqlConn)
                cmd.Parameters.AddWithValue("@reference_no", sReferenceNo)
                ' When no row matches, ExecuteScalar returns Nothing and Convert.ToString turns it
                ' into an empty string.
                txRCVNo.Text = Convert.ToString(cmd.ExecuteScalar())
                Conn.CloseConnection(SqlConn)
            Catch ex As Exception
                ' Shows the full exception text and still closes the connection before leaving the
                ' Catch block.
                MsgBox(ex.ToString)
                Conn.CloseConnection(SqlConn)
            End Try
        End If
        sReferenceNo = ""
    End Sub

    Private Sub btAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAdd.Click
        EmptyField()
    End Sub

    Private Sub lsSAOMAN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsSAOMAN.Click
        If lsSAOMAN.SelectedItems.Count > 0 Then
            Dim ObjSet As New DataSet
            With lsSAOMAN
                Dim ostr As String = ""
                ' Reloads the operator list with only the selected row's tax id, taken from column
                ' 4.
                ostr = "select tax_id from shipagent where tax_id = '" & Replace(.SelectedItems(0).SubItems(4).Text, "'", "''") & "'"
                Set_Dropdown(ostr, "tax_id", cbOperator, "tax_id", "tax_id")
                cbOperator_old.Text = .SelectedItems(0).SubItems(4).Text 'Operator Code
                txOpBranch.Text = .SelectedItems(0).SubItems(5).Text 'Operator Branch
                txOpname.Text = .SelectedItems(0).SubItems(3).Text 'Operator Name

                cbOperator_old.Text = .SelectedItems(0).SubItems(4).Text 'oldvalue for cbOperator
                txNOHbl.Text = .SelectedItems(0).SubItems(6).Text 'No of Bill
                txNOCont.Text = .SelectedItems(0).SubItems(7).Text 'No of Container
                txGross.Text = .SelectedItems(0).SubItems(8).Text ' txGross 
                cbGUnit.Text = .SelectedItems(0).SubItems(9).Text ' cbGUnit
                txPackage.Text = .SelectedItems(0).SubItems(10).Text 'txPackage
                cbPUnit.Text = .SelectedItems(0).SubItems(11).Text 'cbPUnit
                txStatus.Text = .SelectedItems(0).SubItems(13).Text 'txStatus
                txStatus_bkk.Text = .SelectedItems(0).SubItems(14).Text 'txStatus_bkk
                txStatus_lcb.Text = .SelectedItems(0).SubItems(15).Text 'txStatus_lcb
                txStatus_md.Text = .SelectedItems(0).SubItems(16).Text 'txStatus_md
                txStatus_b2b.Text = .SelectedItems(0).SubItems(17).Text 'txStatus_b2b
                txAgent.Text = .SelectedItems(0).SubItems(12).Text 'txAgent
                ' Saves the list position of the selected row so a later update can target it.
                indexUpdate = .SelectedItems(0).Index
                'ก่อนจะแสดง Remark ของ Message ที่ server ส่งกลับมา ต้องค้นหาจาก Table Response_msg ก่อน

                Dim ObjSet2 As New DataSet
                Dim ObjTable As New DataTable

                ' Takes only the newest CTL message for this reference and operator by ordering on
                ' created_date descending.
                Dim oSQL2 As String = " Select top 1 msg_desc from response_msg Where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "' and doc_type = 'CTL' and DepartID = 'TCD' and doc_no = '" & Replace(.SelectedItems(0).SubItems(4).Text, "'", "''") & "' order by created_date desc"
                Try
                    ' Runs on the form's shared SqlConn and closes it straight after reading.
                    ObjSet2 = Conn.SelectDataset(oSQL2, "response_msg", SqlConn)
                    ObjTable = ObjSet2.Tables("response_msg")
                    Conn.CloseConnection(SqlConn)

                    ' Cleared before the loop so the box stays empty when no message row exists.
                    txResponse.Text = ""
                    For Each row In ObjTable.Rows
                        txResponse.Text = row("msg_desc").ToString
                    Next
                Catch ex As Exception
                    ' Any lookup failure leaves the response box empty instead of showing an
                    ' error.
                    txResponse.Text = ""
                End Try

            End With

        End If
    End Sub
End Class
