' Handles the operator, weight-unit and package-unit controls and the buttons that load records
' through the shared selection dialog. Choosing an operator tax id looks up its shipagent row and
' fills the name, branch and agent code. The package-unit list is filled from RFPKG when it drops
' down, and its text is cut to the unit code before it is checked on leave. The edit and receive
' buttons set sCaseSelectVSL, open frmSelectdata, then read and reset sReferenceNo. Clicking a row
' in lsSAOMAN copies its subitems into the editing fields and fetches the latest response message
' for that row.
Imports System.Data
Imports System.Data.OleDb

Partial Public Class frmSOAMAN_ex
    Inherits System.Windows.Forms.Form

    Private Sub cbOperator_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOperator.SelectionChangeCommitted
        Dim sqlstr As String = ""
        Dim objMySet As DataSet = New DataSet
        Dim objMyTable As DataTable = New DataTable

        ' Leaves without querying when no tax id is chosen.
        If IsDBNull(cbOperator.SelectedValue) Or cbOperator.SelectedValue.ToString = vbNullString Then
            Exit Sub
        End If

        ' Single quotes in the tax id are doubled so the value stays inside the SQL string
        ' literal.
        sqlstr = " Select shipagent_code,shipagent_name ,shipagent_branch  from shipagent Where tax_id = '" & Replace(cbOperator.SelectedValue.ToString, "'", "''") & "'"

        SqlConn = Conn.OpenConnection("")
        objMySet = Conn.SelectDataset(sqlstr, "Type", SqlConn)
        objMyTable = objMySet.Tables("Type")

        ' If several shipagent rows share the tax id, the fields end with the last row's values.
        ' With no rows, the fields keep their old text.
        For Each dr In objMyTable.Rows

            txOpname.Text = dr("shipagent_name").ToString
            txOpBranch.Text = dr("shipagent_branch").ToString
            txAgent.Text = dr("shipagent_code").ToString
        Next
        Conn.CloseConnection(SqlConn)
    End Sub
    Private Sub cbPUnit_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPUnit.DropDown
        Dim sql As String = ""
        ' With empty text the list is only filled. Otherwise the current code is looked up first
        ' so the matching entry can be reselected after the list is refilled.
        If cbPUnit.Text = "" Then
            sql = " Select G_UNITC+' | '+G_UNITN as Show,G_UNITC  from RFPKG "
            Set_Dropdown(sql, "unit", cbPUnit, "Show", "G_UNITC")
        Else
            sql = " Select G_UNITC+' | '+G_UNITN as Show,G_UNITC  from RFPKG "
            Dim cursor As String = ""
            cursor = SetCursorDDL(sql, "tbl_Port", " Where G_UNITC = '" & Replace(cbPUnit.Text, "'", "''") & "'")
            Set_Dropdown(sql, "unit", cbPUnit, "Show", "G_UNITC")
            ' The value from SetCursorDDL is matched exactly against the refilled items. The
            ' search starts after item 1 when the list holds more than two items, and a match at
            ' index 0 is never selected.
            Dim i As Integer = cbPUnit.FindStringExact(cursor, If(cbPUnit.Items.Count > 2, 1, -1))
            If i > 0 Then
                cbPUnit.SelectedIndex = i
            End If
        End If
    End Sub

    Private Sub cbPUnit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbPUnit.KeyDown
        DDLshowlist(cbPUnit, e)
    End Sub

    Private Sub cbGUnit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbGUnit.KeyDown
        DDLshowlist(cbGUnit, e)
    End Sub

 

    Private Sub cbGUnit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGUnit.Leave
        ' ValidateWT decides whether the typed weight unit exists. If it does not, a warning is
        ' shown and SelectAgain sends the user back to the box.
        If ValidateWT(cbGUnit.Text) = True Then
        Else
            MessageBox.Show("ไม่พบ Weight Unit นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
            SelectAgain(cbGUnit)
            Exit Sub
        End If
    End Sub

    Private Sub cbGUnit_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGUnit.LostFocus
    End Sub

  

    Private Sub cbPUnit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPUnit.Leave
        Dim str As String = ""
        ' Entries display as "code | name", so only the part before the bar is used as the code.
        ' For example, "BX | BOX" gives "BX " with the space that came before the bar.
        Dim strV() As String = Split(cbPUnit.Text, "|")

        str = " Select G_UNITC from RFPKG where G_UNITC = '" & Replace(strV(0), "'", "''") & "'"

        ' The list is refilled with the RFPKG row whose code matches, before ValidatePack checks
        ' the text.
        Set_Dropdown2(str, "unit", cbPUnit, "G_UNITC")

        If ValidatePack(cbPUnit.Text) = True Then
        Else
            MessageBox.Show("ไม่พบ Package Unit นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
            ' The rejected text is cleared before focus returns, so the invalid unit is not kept.
            cbPUnit.Text = ""
            SelectAgain(cbPUnit)
            Exit Sub
        End If

      
    End Sub

    ''' <summary>
    ''' Runs the same code lookup as the Leave handler, without the validation message.
    ''' </summary>
    Private Sub cbPUnit_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPUnit.LostFocus
        Dim str As String = ""
        Dim strV() As String = Split(cbPUnit.Text, "|")

        str = " Select G_UNITC from RFPKG where G_UNITC = '" & Replace(strV(0), "'", "''") & "'"

        Set_Dropdown2(str, "unit", cbPUnit, "G_UNITC")
    End Sub

    Private Sub btEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btEdit.Click
        ' "SAOPER" selects which list frmSelectdata shows. A non-empty sReferenceNo after the
        ' dialog closes loads the header and grid and enables btEditH.
        sCaseSelectVSL = "SAOPER"
        frmSelectdata.ShowDialog()

        If sReferenceNo <> "" Then
            SetDataToUI(sReferenceNo)
            Set_DataGrid(sReferenceNo)
            btEditH.Enabled = True
        End If

        ' Cleared whether or not a record was chosen, so the next dialog does not see an old
        ' value.
        sReferenceNo = ""
    End Sub

    Private Sub btRCV_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btRCV.Click
        ' "..." takes the received control number of a vessel schedule (CUSREP) picked from the list.
        sCaseSelectVSL = "VSED"
        frmSelectdata.ShowDialog()
        If sReferenceNo <> "" Then
            Try
                SqlConn = Conn.OpenConnection("")
                ' ExecuteScalar returns Nothing when no row matches, and Convert.ToString turns
                ' that, or a DBNull, into an empty string.
                Dim cmd As New System.Data.SqlClient.SqlCommand("Select received_ctrn_no From cusrep_edi Where reference_no = @reference_no", SqlConn)
                cmd.Parameters.AddWithValue("@reference_no", sReferenceNo)
                txRCVNo.Text = Convert.ToString(cmd.ExecuteScalar())
                Conn.CloseConnection(SqlConn)
            Catch ex As Exception
                ' Any error shows the full exception text, and the connection is closed on this
                ' path too.
                MsgBox(ex.ToString)
                Conn.CloseConnection(SqlConn)
            End Try
        End If
        sReferenceNo = ""
    End Sub

    Private Sub btAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAdd.Click
        EmptyField()
    End Sub

    Private Sub lsSAOMAN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsSAOMAN.Click
        If lsSAOMAN.SelectedItems.Count > 0 Then
   
            With lsSAOMAN
                Dim ostr As String = ""
                Dim tbox As New DataSet
                ' The tax id in subitem 4 becomes the only item of cbOperator.
                ostr = "select tax_id from shipagent where tax_id = '" & Replace(.SelectedItems(0).SubItems(4).Text, "'", "''") & "'"
                Set_Dropdown(ostr, "tax_id", cbOperator, "tax_id", "tax_id")
                ' Subitems map as follows: 3 is the name, 4 the tax id, 5 the branch, 6 to 11 the
                ' counts, weight and units, 12 the agent, and 13 to 17 the status fields.
                cbOperator_old.Text = .SelectedItems(0).SubItems(4).Text
                txOpBranch.Text = .SelectedItems(0).SubItems(5).Text
                txOpname.Text = .SelectedItems(0).SubItems(3).Text
                cbOperator_old.Text = .SelectedItems(0).SubItems(4).Text
                txNOHbl.Text = .SelectedItems(0).SubItems(6).Text
                txNOCont.Text = .SelectedItems(0).SubItems(7).Text
                txGross.Text = .SelectedItems(0).SubItems(8).Text
                cbGUnit.Text = .SelectedItems(0).SubItems(9).Text
                txPackage.Text = .SelectedItems(0).SubItems(10).Text
                cbPUnit.Text = .SelectedItems(0).SubItems(11).Text
                txStatus.Text = .SelectedItems(0).SubItems(13).Text

                txStatus_bkk.Text = .SelectedItems(0).SubItems(14).Text
                txStatus_lcb.Text = .SelectedItems(0).SubItems(15).Text
                txStatus_md.Text = .SelectedItems(0).SubItems(16).Text
                txStatus_b2b.Text = .SelectedItems(0).SubItems(17).Text
                txAgent.Text = .SelectedItems(0).SubItems(12).Text

            
                ' Stores the selected row's position in indexUpdate.
                indexUpdate = .SelectedItems(0).Index

                Dim DSRP As New DataSet
                Dim DTRP As New DataTable
                ' Takes the newest CTL response from department TCD for this reference number and
                ' tax id, by ordering on created_date descending.
                Dim str As String = " Select top 1 msg_desc from response_msg Where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "' and doc_type = 'CTL' and DepartID = 'TCD' and doc_no = '" & Replace(.SelectedItems(0).SubItems(4).Text, "'", "''") & "' order by created_date desc"
                Try
                    DSRP = Conn.SelectDataset(str, "response_msg", SqlConn)
                    DTRP = DSRP.Tables("response_msg")
                    Conn.CloseConnection(SqlConn)
                    ' Cleared first so a row with no response shows an empty box. An error also
                    ' leaves it empty.
                    txResponse.Text = ""
                    For Each dr In DTRP.Rows
                        txResponse.Text = dr("msg_desc").ToString
                    Next

                Catch ex As Exception
                    txResponse.Text = ""
                    Exit Sub
                End Try


            End With
        End If
    End Sub
End Class
