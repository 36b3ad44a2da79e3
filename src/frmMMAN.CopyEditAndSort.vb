' Supports the frmMMAN form with four jobs: copying a reference, editing its header, looking up
' ship agents, and sorting list views. The copy generates a new reference, checks that no header
' already uses it, and copies the header, B/L, container and freight rows of the shown reference
' (txRefno.Text) under the new one with INSERT ... SELECT statements. It then reloads the form on
' the copy. Header editing is a two-step flow: btEditH unlocks the fields, and btSaveH logs each
' changed field to tblLogEditField, writes the header, then relocks the fields. The ship agent
' combo handlers fill the list from the shipagent table and show the chosen agent's name and
' branch. All database work goes through the form-level SqlConn and Conn helper, with sLoginUser
' stamped as last user.
Imports System.Data.SqlClient
Partial Public Class frmMMAN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a '...' T-SQL literal, e.g. O'Neil
    ''' becomes O''Neil; every user-typed value spliced into SQL in this file passes through here.
    ''' </summary>
    Private Function SqlQuote(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Copies everything under the shown reference to a freshly generated reference in four steps:
    ''' header, B/L, container and freight. Each later step runs only when the earlier step returns
    ''' success. Any exception in the chain sends control to the Catch block, which removes the rows
    ''' already written under the new reference.
    ''' </summary>
    Private Sub btCopyRef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCopyRef.Click
        Dim Cmd, Cmd2, Cmd3 As String
        Dim ccmd As String = ""
        Dim cmd1 As String = ""
        Dim bCheck As Boolean = False
        Dim strRefno As String = ""
        ' The header's seq_no is the number gen.getSeqNo returns plus one, e.g. 41 becomes 42, and
        ' it is written as a quoted literal into the INSERT below.
        Dim x As Integer = gen.getSeqNo("hman_edi")

        x = x + 1
        strRefno = gen.GenerateRefno("MMAN", "")
        SqlConn = Conn.OpenConnection("")

        Try
            ' Guards against the new reference already having a header; when one exists the copy
            ' stops here, after closing the connection, without writing anything.
            Dim strChk As String = "Select * From hman_edi where reference_no = '" & strRefno & "'"
            Dim count As Integer = 0
            count = Conn.SelectData(strChk, "chkRef", SqlConn)
            If count > 0 Then
                MessageBox.Show("Reference ถูกใช้งานโดย ผู้ใช้ระบบท่่านอื่นแล้ว กรุณาบันทึกใหม่", "Warning!!!")
                Conn.CloseConnection(SqlConn)
                Exit Sub
            End If
            ' INSERT ... SELECT copies every header row of the source reference, replacing only
            ' seq_no, reference_no, last_user and last_update; all other header columns, including
            ' user_id and active_status, are carried over unchanged.
            ccmd = "Insert INTO hman_edi(seq_no,reference_no,voyage, callsign, arrival_date, berth_date, shipagent_code, container_opt_tax_id, company_tax_no,processing_indicator,  "
            ccmd = ccmd & "user_id, last_user, last_update, active_status,received_ctrn_no,container_opt_branch,company_branch) "
            ccmd = ccmd & "select '" & x.ToString & "','" & strRefno & "',voyage, callsign, arrival_date, berth_date, shipagent_code, container_opt_tax_id, company_tax_no,processing_indicator,  "
            ccmd = ccmd & "user_id, '" & SqlQuote(sLoginUser) & "', getdate(), active_status,received_ctrn_no,container_opt_branch,company_branch "
            ccmd = ccmd & " from hman_edi Where reference_no = '" & SqlQuote(txRefno.Text) & "'"
            bCheck = Conn.Update_Insert_Delete_Data(ccmd, SqlConn)

            ' The detail copies and the UI refresh happen only when the header insert reports
            ' success; otherwise the method ends without a message.
            If bCheck = True Then

                Cmd = ""
                SqlConn = Conn.OpenConnection("")
                ' B/L rows keep their source seq_no and priority_no, so they still match the
                ' container and freight rows copied below by bl_no and seq_no.
                Cmd = "Insert INTO hman_bl_edi(seq_no, priority_no, reference_no, bl_no, callsign, voyage, arrival_date, "
                Cmd = Cmd & "gwt, wt_unit, measurement, measurement_unit, no_of_pkg, pkg_unit, UCR, "
                Cmd = Cmd & "port_of_discharge, shed_no, pol, delivery_place, cargo_type, imo_class, un_number, cargo_movment,"
                Cmd = Cmd & "goods_desc, marks_no, shipping_code, consignee_code, notify_code, applicant_code,shipper_detail, cnee_detail, notify_detail, applicant_detail,shipper_all_desc, consignee_all_desc, notify_all_desc, applicant_all_desc, "
                Cmd = Cmd & "last_user, last_update, last_entry, label_status, active_status, label_status_bkk, label_status_lcb, label_status_md,shipper_country,cnee_country,notify_country,container_opt_branch) "
                Cmd = Cmd & " Select seq_no, priority_no, '" & strRefno & "', bl_no, callsign, voyage, arrival_date,  "
                Cmd = Cmd & "gwt, wt_unit, measurement, measurement_unit, no_of_pkg, pkg_unit, UCR, "
                Cmd = Cmd & "port_of_discharge, shed_no, pol, delivery_place, cargo_type, imo_class, un_number, cargo_movment,"
                ' The fixed literals map in order to last_entry 'N', label_status 'N',
                ' active_status 'Y', then label_status_bkk, label_status_lcb and label_status_md
                ' all 'N', so the copy starts with every label flag cleared.
                Cmd = Cmd & "goods_desc, marks_no, shipping_code, consignee_code, notify_code, applicant_code,shipper_detail, cnee_detail, notify_detail, applicant_detail,shipper_all_desc, consignee_all_desc, notify_all_desc, applicant_all_desc, '" & SqlQuote(sLoginUser) & "',getdate(),'N','N','Y','N','N','N',shipper_country,cnee_country,notify_country,container_opt_branch "
                Cmd = Cmd & "from hman_bl_edi Where reference_no = '" & SqlQuote(txRefno.Text) & "'"
                bCheck = Conn.Update_Insert_Delete_Data(Cmd, SqlConn)

                Cmd2 = ""
                If bCheck = True Then
                    ' Container rows keep item_no, seq_no, priority_no, bl_no and their own
                    ' last_entry, and are forced to active_status 'Y'.
                    Cmd2 = "Insert INTO hman_cont_det( reference_no,shipagent_code, voyage, callsign, arrival_date, item_no, seq_no, priority_no, bl_no, "
                    Cmd2 = Cmd2 & "container_no, container_status, rack_indicator, cargo_type,  imo_class, un_no, last_user, last_update, last_entry, active_status) "
                    Cmd2 = Cmd2 & " Select '" & strRefno & "',shipagent_code, voyage, callsign, arrival_date, item_no, seq_no, priority_no, bl_no, "
                    Cmd2 = Cmd2 & "container_no, container_status, rack_indicator, cargo_type,  imo_class, un_no, '" & SqlQuote(sLoginUser) & "',getdate(),last_entry,'Y' "
                    Cmd2 = Cmd2 & "from hman_cont_det Where reference_no = '" & SqlQuote(txRefno.Text) & "'"
                    bCheck = Conn.Update_Insert_Delete_Data(Cmd2, SqlConn)
                    ' Freight rows are copied with them, under the same bl_no and seq_no.
                    Dim cmdF As New SqlCommand("Insert INTO hman_freight_det(reference_no, voyage, callsign, arrival_date, bl_no, seq_no, item_no, total_freight, currency_total_freight, basic_freight, currency_basic_freight, baf, currency_baf, caf, currency_caf, " & _
                        "thc_charge, currency_thc, cy_charge, currency_cy, cfs_charge, currency_cfs, last_user, last_update, active_status) Select @new_refno, voyage, callsign, arrival_date, bl_no, seq_no, item_no, total_freight, currency_total_freight, " & _
                        "basic_freight, currency_basic_freight, baf, currency_baf, caf, currency_caf, thc_charge, currency_thc, cy_charge, currency_cy, cfs_charge, currency_cfs, @last_user, getdate(), 'Y' from hman_freight_det Where reference_no = @reference_no", SqlConn)
                    ' Unlike the other statements, the freight copy binds the new reference, user
                    ' and source reference as parameters, so it needs no quoting.
                    cmdF.Parameters.AddWithValue("@new_refno", strRefno)
                    cmdF.Parameters.AddWithValue("@last_user", sLoginUser)
                    cmdF.Parameters.AddWithValue("@reference_no", txRefno.Text)
                    ' Runs regardless of the container step's result, and any SQL error it raises
                    ' is handled by the Catch below.
                    cmdF.ExecuteNonQuery()
                End If
                MsgBox("Copy Reference : " & txRefno.Text & " To Reference : " & strRefno & " Completed")


                ' Called only after the header copy succeeded, once strRefno has been taken from
                ' gen.GenerateRefno.
                gen.Updaterefno("MMAN")
                ' Reloads the header fields and grid from the new reference, so the user continues
                ' working on the copy rather than the source.
                SetDataToUI(strRefno)
                Set_DataGrid(strRefno)

                Conn.CloseConnection(SqlConn)
            End If

        Catch ex As Exception
            ' Deletes the header, B/L and container rows written under the new reference, so a
            ' copy that fails partway leaves no partial set in those tables; the source reference
            ' is never touched.
            Cmd = "Delete From hman_edi where reference_no = '" & strRefno & "' "
            Conn.Update_Insert_Delete_Data(Cmd, SqlConn)
            cmd1 = "Delete From hman_bl_edi where reference_no = '" & strRefno & "' "
            Conn.Update_Insert_Delete_Data(cmd1, SqlConn)
            Cmd3 = "Delete From hman_cont_det where reference_no = '" & strRefno & "'"
            Conn.Update_Insert_Delete_Data(Cmd3, SqlConn)
            Conn.CloseConnection(SqlConn)
            MsgBox("Copy Reference : " & txRefno.Text & " Failed ")

            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Unlocks the header fields and the save button; btSaveH_Click locks them again after saving.
    ''' </summary>
    Private Sub btEditH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEditH.Click
        txRCVNo.Enabled = True
        txRCVNo.ReadOnly = False
        txCallsign.Enabled = True
        txVoy.Enabled = True
        txUserId.Enabled = True
        txShipId.Enabled = True
        cbOperator.Enabled = True
        dtpArrival.Enabled = True
        btSaveH.Enabled = True
    End Sub

    ''' <summary>
    ''' Saves the edited header in two phases. First it logs each changed field, reading the stored
    ''' values before the update overwrites them. Then one UPDATE writes all nine header fields from
    ''' the controls.
    ''' </summary>
    Private Sub btSaveH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSaveH.Click
        Dim CmdOK As Boolean = False
        ' Start empty so that, when no header row is found, every field is treated as previously
        ' blank and therefore not logged.
        Dim chkRCVNo, chkCallsign, chkVoy, chkUserId, chkShipId, chkShipBranch, chkOperator, chkOptBranch As String
        Dim chkArrival As Date
        Dim chkUpdate As String
        Dim sql As String = ""
        chkRCVNo = ""
        chkCallsign = ""
        chkVoy = ""
        chkUserId = ""
        chkShipId = ""
        chkShipBranch = ""
        chkOperator = ""
        chkOptBranch = ""
        Try
            SqlConn = Conn.OpenConnection("")
            chkUpdate = "Select * from hman_edi Where reference_no = '" & SqlQuote(txRefno.Text) & "'"

            ' Uses the form-level ds and dt; with several rows for the reference, the last row's
            ' values win.
            ds = Conn.SelectDataset(chkUpdate, "Edit", SqlConn)
            dt = ds.Tables("Edit")
            For Each dr In dt.Rows
                chkRCVNo = dr("received_ctrn_no").ToString
                chkCallsign = dr("callsign").ToString
                chkVoy = dr("voyage").ToString
                chkUserId = dr("user_id").ToString
                chkShipId = dr("company_tax_no").ToString
                chkOperator = dr("container_opt_tax_id").ToString
                chkShipBranch = dr("company_branch").ToString
                chkOptBranch = dr("container_opt_branch").ToString
                ' A null arrival_date leaves chkArrival at its default date, so the new date is
                ' logged and saved.
                If Not IsDBNull(dr("arrival_date")) Then chkArrival = CDate(dr("arrival_date").ToString)
            Next

            Dim Cmd As String = ""
            Dim fName As String = ""
            ' Each field follows the same rule: a blank stored value or an unchanged value writes
            ' no log row; otherwise one tblLogEditField row records the old and new text. For
            ' example, a stored callsign of ABC and a typed ABD log "Callsign" ABC to ABD.
            If chkRCVNo = "" Then
            ElseIf chkRCVNo = txRCVNo.Text Then
            Else

                fName = "Receive Control No"
                Cmd = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                Cmd = Cmd & "VALUES('MMAN','" & SqlQuote(txRefno.Text) & "','" & fName & "','" & SqlQuote(chkRCVNo) & "','" & SqlQuote(txRCVNo.Text) & "','" & SqlQuote(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(Cmd, SqlConn)
            End If

            If chkCallsign = "" Then
            ElseIf chkCallsign = txCallsign.Text Then
            Else

                fName = "Callsign"
                Cmd = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                Cmd = Cmd & "VALUES('MMAN','" & SqlQuote(txRefno.Text) & "','" & fName & "','" & SqlQuote(chkCallsign) & "','" & SqlQuote(txCallsign.Text) & "','" & SqlQuote(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(Cmd, SqlConn)
            End If

            If chkVoy = "" Then
            ElseIf chkVoy = txVoy.Text Then
            Else

                fName = "Voyage"
                Cmd = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                Cmd = Cmd & "VALUES('MMAN','" & SqlQuote(txRefno.Text) & "','" & fName & "','" & SqlQuote(chkVoy) & "','" & SqlQuote(txVoy.Text) & "','" & SqlQuote(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(Cmd, SqlConn)
            End If

            If chkUserId = "" Then
            ElseIf chkUserId = txUserId.Text Then
            Else

                fName = "XML User Id"
                Cmd = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                Cmd = Cmd & "VALUES('MMAN','" & SqlQuote(txRefno.Text) & "','" & fName & "','" & SqlQuote(chkUserId) & "','" & SqlQuote(txUserId.Text) & "','" & SqlQuote(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(Cmd, SqlConn)
            End If

            If chkShipId = "" Then
            ElseIf chkShipId = txShipId.Text Then
            Else

                fName = "Ship Agent Tax ID"
                Cmd = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                Cmd = Cmd & "VALUES('MMAN','" & SqlQuote(txRefno.Text) & "','" & fName & "','" & SqlQuote(chkShipId) & "','" & SqlQuote(txShipId.Text) & "','" & SqlQuote(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(Cmd, SqlConn)
            End If

            If chkShipBranch = "" Then
            ElseIf chkShipBranch = txShipBranch.Text Then
            Else

                fName = "Ship Agent Branch"
                Cmd = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                Cmd = Cmd & "VALUES('MMAN','" & SqlQuote(txRefno.Text) & "','" & fName & "','" & SqlQuote(chkShipBranch) & "','" & SqlQuote(txShipBranch.Text) & "','" & SqlQuote(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(Cmd, SqlConn)
            End If

            If chkOperator = "" Then
            ElseIf chkOperator = cbOperator.Text Then
            Else

                fName = "Container Operator"
                Cmd = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                Cmd = Cmd & "VALUES('MMAN','" & SqlQuote(txRefno.Text) & "','" & fName & "','" & SqlQuote(chkOperator) & "','" & SqlQuote(cbOperator.Text) & "','" & SqlQuote(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(Cmd, SqlConn)
            End If

            If chkOptBranch = "" Then
            ElseIf chkOptBranch = txOptBranch.Text Then
            Else

                fName = "Container Operator Branch"
                Cmd = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                Cmd = Cmd & "VALUES('MMAN','" & SqlQuote(txRefno.Text) & "','" & fName & "','" & SqlQuote(chkOptBranch) & "','" & SqlQuote(txOptBranch.Text) & "','" & SqlQuote(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(Cmd, SqlConn)
            End If

            ' Compares full DateTime values, time included, so a change of only the time is still
            ' logged.
            If chkArrival = dtpArrival.Value Then
            Else

                ' The log uses the label "Berth Date", though the value compared and saved is
                ' arrival_date; the old value is written with DateTime.ToString and the new one
                ' with the picker's display text.
                fName = "Berth Date"
                Cmd = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                Cmd = Cmd & "VALUES('MMAN','" & SqlQuote(txRefno.Text) & "','" & fName & "','" & chkArrival.ToString & "','" & dtpArrival.Text & "','" & SqlQuote(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(Cmd, SqlConn)
            End If

            ' Writes all nine fields whether or not they changed. The date is written in invariant
            ' "yyyy-MM-dd HH:mm:ss" form so its text does not depend on the client's regional
            ' settings.
            sql = "Update hman_edi Set received_ctrn_no = '" & SqlQuote(txRCVNo.Text) & "',container_opt_tax_id = '" & SqlQuote(cbOperator.Text) & "',container_opt_branch = '" & SqlQuote(txOptBranch.Text) & "',arrival_date = '" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "',company_tax_no = '" & SqlQuote(txShipId.Text) & "'"
            sql = sql & ",company_branch = '" & SqlQuote(txShipBranch.Text) & "',user_id = '" & SqlQuote(txUserId.Text) & "',callsign = '" & SqlQuote(txCallsign.Text) & "',voyage = '" & SqlQuote(txVoy.Text) & "'"
            sql = sql & " Where reference_no = '" & SqlQuote(txRefno.Text) & "'"
            CmdOK = Conn.Update_Insert_Delete_Data(sql, SqlConn)
            If CmdOK = True Then
                MsgBox("Save Edit Success")
            Else
                MsgBox("Save Edit Unsuccess")
            End If
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ' Shows the full exception text, stack included; log rows already inserted before the
            ' failure stay in place.
            MsgBox("Save Edit Error : " & ex.ToString)
            Conn.CloseConnection(SqlConn)

        End Try

        ' Runs after both success and failure, so the fields are always relocked after a save
        ' attempt.
        txRCVNo.ReadOnly = True
        txCallsign.Enabled = False
        txVoy.Enabled = False
        txUserId.Enabled = False
        txShipId.Enabled = False
        cbOperator.Enabled = False
        dtpArrival.Enabled = False
        btSaveH.Enabled = False
    End Sub

    ''' <summary>
    ''' Fills the combo with agent names as display text and tax_id as value. When text is already
    ''' present, it also tries to reselect the matching entry using the string that SetCursorDDL
    ''' returns.
    ''' </summary>
    Private Sub txShipId_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles txShipId.DropDown
        Dim cmd As String = ""
        Dim CursorV As Integer
        Dim cri As String
        If txShipId.Text = "" Then
            cmd = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            Set_Dropdown(cmd, "shipagent", txShipId, "Show", "tax_id")

        Else
            cmd = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            cri = ""
            cri = SetCursorDDL(cmd, "shipagent_", " and tax_id = '" & SqlQuote(txShipId.Text) & "'")
            Set_Dropdown(cmd, "shipagent", txShipId, "Show", "tax_id")

            ' The search start index is 1 when the list has more than two items and -1 otherwise.
            CursorV = txShipId.FindStringExact(cri, If(txShipId.Items.Count > 2, 1, -1))
            ' A match at index 0 is not selected, nor is a failed search (-1); either way the
            ' current selection stays as it is.
            If CursorV > 0 Then
                txShipId.SelectedIndex = CursorV
            End If
        End If

    End Sub

    Private Sub txShipId_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txShipId.KeyDown
        ' Passes the key event to DDLshowlist with this combo.
        DDLshowlist(txShipId, e)

    End Sub

    Private Sub txShipId_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txShipId.LostFocus
        Dim cmd As String = ""
        If txShipId.Text <> "" Then
            ' In VB, comparing ToString with Nothing via = is also true for an empty string, so an
            ' empty selected value exits here as well.
            If IsDBNull(txShipId.SelectedValue) OrElse txShipId.SelectedValue Is Nothing OrElse txShipId.SelectedValue.ToString = Nothing Then
                Exit Sub
            End If
            cmd = " Select tax_id from shipagent where tax_id = '" & SqlQuote(txShipId.SelectedValue.ToString) & "'"
            ' Reloads the combo with only the selected agent's tax_id through Set_Dropdown2.
            Set_Dropdown2(cmd, "shipagent", txShipId, "tax_id")

        Else
            ' Clearing the tax ID also clears the shown agent name.
            txShipName.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Shows the name and branch of the agent whose tax_id is selected. This event also fires on
    ''' programmatic changes, such as when the list is rebound.
    ''' </summary>
    Private Sub txShipId_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txShipId.SelectedValueChanged
        Dim Sql As String = ""
        ' Local ds and dt shadow the form-level ones, so btSaveH's data is not disturbed.
        Dim ds As New DataSet
        Dim dt As New DataTable
        If txShipId.Text <> "" Then
            If IsDBNull(txShipId.SelectedValue) OrElse txShipId.SelectedValue Is Nothing OrElse txShipId.SelectedValue.ToString = Nothing Then
                Exit Sub
            End If
            Sql = " Select shipagent_code,shipagent_name ,shipagent_branch  from shipagent Where tax_id = '" & SqlQuote(txShipId.SelectedValue.ToString) & "'"
            SqlConn = Conn.OpenConnection("")
            ds = Conn.SelectDataset(Sql, "Type", SqlConn)
            dt = ds.Tables("Type")
            ' With several agents sharing a tax_id, the last row's name and branch win; with none,
            ' both boxes keep their previous text.
            For Each dr As Object In dt.Rows
                txShipName.Text = dr("shipagent_name").ToString
                txShipBranch.Text = dr("shipagent_branch").ToString
            Next
            Conn.CloseConnection(SqlConn)
        End If
    End Sub

    ''' <summary>
    ''' Same lookup as SelectedValueChanged, but this event fires only when the user picks an item.
    ''' </summary>
    Private Sub txShipId_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles txShipId.SelectionChangeCommitted
        Dim Sql As String = ""
        Dim ds As New DataSet
        Dim dt As New DataTable
        If txShipId.Text <> "" Then
            If IsDBNull(txShipId.SelectedValue) OrElse txShipId.SelectedValue Is Nothing OrElse txShipId.SelectedValue.ToString = Nothing Then
                Exit Sub
            End If
            Sql = " Select shipagent_code,shipagent_name ,shipagent_branch  from shipagent Where tax_id = '" & SqlQuote(txShipId.SelectedValue.ToString) & "'"
            SqlConn = Conn.OpenConnection("")
            ds = Conn.SelectDataset(Sql, "Type", SqlConn)
            dt = ds.Tables("Type")
            For Each dr As Object In dt.Rows
                txShipName.Text = dr("shipagent_name").ToString
                txShipBranch.Text = dr("shipagent_branch").ToString
            Next
            Conn.CloseConnection(SqlConn)
        End If
    End Sub

    Private Sub btAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Shows frmChg1 modally, so this handler returns only after that dialog closes.
        frmChg1.ShowDialog()
    End Sub

#Region "Class Sorting Listview"

    ''' <summary>
    ''' This class is an implementation of the 'IComparer' interface.
    ''' </summary>
    Public Class ListViewItemComparer
        Implements IComparer
        ''' <summary>
        ''' Zero-based subitem index whose text is compared; 0 is the item's own text.
        ''' </summary>
        Private col As Integer
        Public Sub New()
            col = 0
        End Sub
        Public Sub New(ByVal column As Integer)
            col = column
        End Sub
        ''' <summary>
        ''' Orders two ListViewItems by the text in column col using String.Compare, which is case-
        ''' and culture-sensitive and never numeric, so "10" sorts before "9". A col past an item's
        ''' subitems throws.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
          Implements System.Collections.IComparer.Compare
            Dim returnVal As Integer = -1
            returnVal = [String].Compare(CType(x, ListViewItem). _
                                        SubItems(col).Text, _
                                        CType(y, ListViewItem). _
                                        SubItems(col).Text)
            Return returnVal
        End Function
    End Class

    ''' <summary>
    ''' This class is an implementation of the 'IComparer' interface.
    ''' </summary>
    Public Class ListViewColumnSorter
        Implements System.Collections.IComparer
        ''' <summary>
        ''' Zero-based subitem index to sort on; changed through SortColumn.
        ''' </summary>
        Private ColumnToSort As Int32
        ''' <summary>
        ''' None makes Compare return 0 for every pair, so no order is imposed.
        ''' </summary>
        Private OrderOfSort As System.Windows.Forms.SortOrder
        ''' <summary>
        ''' Used only for the text fallback, so "abc" and "ABC" compare equal.
        ''' </summary>
        Private ObjectCompare As System.Collections.CaseInsensitiveComparer
        Public Sub New()
            ' Initialize the column to '0'.
            ColumnToSort = 0
            ' Initialize the sort order to 'none'.
            OrderOfSort = System.Windows.Forms.SortOrder.None
            ' Initialize the CaseInsensitiveComparer object.
            ObjectCompare = New System.Collections.CaseInsensitiveComparer()
        End Sub
        ''' <summary>
        ''' Compares two ListViewItems by the SortColumn subitem, preferring numeric order, then
        ''' applies the requested direction.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim compareResult As Int32
            Dim listviewX As System.Windows.Forms.ListViewItem
            Dim listviewY As System.Windows.Forms.ListViewItem
            Dim decimalX As Decimal
            Dim decimalY As Decimal
            ' Cast the objects to be compared to ListViewItem objects.
            listviewX = CType(x, System.Windows.Forms.ListViewItem)
            listviewY = CType(y, System.Windows.Forms.ListViewItem)

            ' Assigning Nothing to a Decimal sets it to zero; TryParse overwrites it anyway.
            decimalX = Nothing
            decimalY = Nothing

            Try
                ' Two numeric values compare as numbers, a numeric value sorts before a
                ' non-numeric one, and two non-numeric values compare as text.
                Dim xIsNum As Boolean = Decimal.TryParse(listviewX.SubItems(ColumnToSort).Text, decimalX)
                ' TryParse uses the current culture, so thousands and decimal separators follow
                ' the user's regional settings.
                Dim yIsNum As Boolean = Decimal.TryParse(listviewY.SubItems(ColumnToSort).Text, decimalY)
                If xIsNum And yIsNum Then
                    ' Both values are numeric, so "9" comes before "10", unlike plain text order.
                    compareResult = Decimal.Compare(decimalX, decimalY)
                ElseIf xIsNum Then
                    ' With x numeric and y not, e.g. "5" against "abc", x sorts first in ascending
                    ' order.
                    compareResult = -1
                ElseIf yIsNum Then
                    compareResult = 1
                Else
                    ' Compare the two items.
                    compareResult = ObjectCompare.Compare(listviewX.SubItems(ColumnToSort).Text, listviewY.SubItems(ColumnToSort).Text)
                End If
            Catch Ex As Exception
                'Conversion errors are ignored.
            End Try

            ' Calculate correct return value based on object comparison.
            If (OrderOfSort = System.Windows.Forms.SortOrder.Ascending) Then
                ' Ascending sort is selected, return normal result of compare operation.
                Return compareResult
            ElseIf (OrderOfSort = System.Windows.Forms.SortOrder.Descending) Then
                ' Descending sort is selected, return negative result of compare operation.
                Return (-compareResult)
            Else
                ' Return '0' to indicate that they are equal.
                Return 0
            End If
        End Function
        ''' <summary>
        ''' Gets or sets the number of the column to which to apply the sorting operation (Defaults to '0').
        ''' </summary>
        Public Property SortColumn() As Int32
            Set(ByVal Value As Int32)
                ' Takes effect on the next comparison; the ListView must be sorted again for the
                ' new column to show.
                ColumnToSort = Value
            End Set
            Get
                Return ColumnToSort
            End Get
        End Property
        ''' <summary>
        ''' Gets or sets the order of sorting to apply (for example, 'Ascending' or 'Descending').
        ''' </summary>
        Public Property Order() As System.Windows.Forms.SortOrder
            Set(ByVal Value As System.Windows.Forms.SortOrder)
                ' Descending negates each compare result, e.g. 1 for "10" against "9" becomes -1.
                OrderOfSort = Value
            End Set
            Get
                Return OrderOfSort
            End Get
        End Property

    End Class

#End Region

End Class
