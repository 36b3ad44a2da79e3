' Copies a manifest reference (header, bills of lading, containers and freight) to a newly
' generated reference, edits the header with a per-field change log, fills the ship agent combo
' box and its name and branch fields, opens the manifest-import chooser, and sorts list view
' items. The database handlers share the form's SqlConn, ds and dt fields and the global
' sLoginUser; each opens its connection through Conn.OpenConnection and closes it itself. Editing
' is a two-step sequence: btEditH_Click unlocks the header controls and btSaveH_Click saves them
' and locks them again. The ship agent handlers call each other indirectly: refilling or
' reselecting the combo raises SelectedValueChanged, which reloads the agent name and branch.
Imports System.Data.SqlClient
Imports System.Data
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Math
Imports System.Convert

Imports Microsoft.Office.Interop
Partial Public Class frmMMAN_ex
    Inherits System.Windows.Forms.Form

#Region "Dec"

#End Region

    ''' <summary>
    ''' Copies the header, bills of lading, containers and freight of the reference in txRefno to a
    ''' newly generated reference, then loads the new reference into the form.
    ''' </summary>
    Private Sub btCopyRef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCopyRef.Click
        Dim SQLString, NewRef As String
        Dim catchstr As String = ""
        Dim catchdel As String = ""
        Dim recStr As String = ""
        Dim Action As Boolean = False
        Dim SeqNo As Integer = 0
        NewRef = ""
        SeqNo = 0
        ' The seq_no for the copied header is the value from gen.getSeqNo for hman_edi plus one,
        ' e.g. 41 becomes 42. The new reference comes from gen.GenerateRefno, and gen.Updaterefno
        ' is called only on the success path further down.
        SeqNo = gen.getSeqNo("hman_edi")
        SeqNo = SeqNo + 1
        NewRef = gen.GenerateRefno("MMAN", "")
        SqlConn = Conn.OpenConnection("")
        Try
            SQLString = "Select * From hman_edi where reference_no = '" & NewRef & "'"

            Dim ObjectResult As Integer = 0
            ' If any row already carries the generated reference, the copy stops here, before any
            ' insert, so existing data under that reference is never overwritten or duplicated.
            ObjectResult = Conn.SelectData(SQLString, "chkRef", SqlConn)
            If ObjectResult > 0 Then
                MessageBox.Show("Reference ถูกใช้งานโดย ผู้ใช้ระบบท่่านอื่นแล้ว กรุณาบันทึกใหม่", "Warning!!!")
                Conn.CloseConnection(SqlConn)
                Return
            End If
            'Insert 
            catchstr = "Insert INTO hman_edi(seq_no,reference_no,voyage, callsign, arrival_date, berth_date, shipagent_code, container_opt_tax_id, company_tax_no,processing_indicator,  "
            catchstr = catchstr & "user_id, last_user, last_update, active_status,received_ctrn_no,container_opt_branch,company_branch) "
            catchstr = catchstr & "select '" + SeqNo.ToString + "','" & NewRef & "',voyage, callsign, arrival_date, berth_date, shipagent_code, container_opt_tax_id, company_tax_no,processing_indicator,  "
            catchstr = catchstr & "user_id, '" & Replace(sLoginUser, "'", "''") & "', getdate(), active_status,received_ctrn_no,container_opt_branch,company_branch "
            catchstr = catchstr & " from hman_edi Where reference_no = '" + Replace(txRefno.Text, "'", "''") + "'"

            ' Each stage is gated on the Boolean from the stage before. A False header insert
            ' skips everything below, including the message and the reload. A False bill insert
            ' skips the container and freight copies, but the completion message, reference update
            ' and reload still run.
            Action = Conn.Update_Insert_Delete_Data(catchstr, SqlConn)
            If Action Then
                Dim catchBL As String = ""
                ' A new connection is assigned to SqlConn here. The bill, container and freight
                ' statements, the final close and the Catch cleanup all use this connection rather
                ' than the one opened at the top.
                SqlConn = Conn.OpenConnection("")
                catchBL = "Insert INTO hman_bl_edi(seq_no, priority_no, reference_no, bl_no, callsign, voyage, arrival_date, "
                catchBL = catchBL & "gwt, wt_unit, measurement, measurement_unit, no_of_pkg, pkg_unit, UCR, "
                catchBL = catchBL & "port_of_discharge, shed_no, pol, delivery_place, cargo_type, imo_class, un_number, cargo_movment,"
                catchBL = catchBL & "goods_desc, marks_no, shipping_code, consignee_code, notify_code, applicant_code,shipper_detail, cnee_detail, notify_detail, applicant_detail,shipper_all_desc, consignee_all_desc, notify_all_desc, applicant_all_desc, "
                catchBL = catchBL & "last_user, last_update, last_entry, label_status, active_status, label_status_bkk, label_status_lcb, label_status_md, label_status_b2b,shipper_country,cnee_country,notify_country,container_opt_branch) "
                ' Bill rows keep their seq_no, priority_no and bl_no, so the container and freight
                ' rows copied below still line up with them. last_entry and the status flags get
                ' fixed values instead of copies. In column order that is last_entry 'N',
                ' label_status 'N', active_status 'Y', then 'N' for the four branch label flags.
                catchBL = catchBL & " Select seq_no, priority_no, '" & NewRef & "', bl_no, callsign, voyage, arrival_date,  "
                catchBL = catchBL & "gwt, wt_unit, measurement, measurement_unit, no_of_pkg, pkg_unit, UCR, "
                catchBL = catchBL & "port_of_discharge, shed_no, pol, delivery_place, cargo_type, imo_class, un_number, cargo_movment,"
                catchBL = catchBL & "goods_desc, marks_no, shipping_code, consignee_code, notify_code, applicant_code,shipper_detail, cnee_detail, notify_detail, applicant_detail,shipper_all_desc, consignee_all_desc, notify_all_desc, applicant_all_desc, '"
                catchBL = catchBL & Replace(sLoginUser, "'", "''") & "',getdate(),'N','N','Y','N','N','N','N',shipper_country,cnee_country,notify_country,container_opt_branch "

                catchBL = catchBL & "from hman_bl_edi Where reference_no = '" & Replace(txRefno.Text, "'", "''") & "'"
                Action = Conn.Update_Insert_Delete_Data(catchBL, SqlConn)
                'insert container
                Dim contRxSQL As String = ""
                If Action Then
                    ' Container rows keep item_no, seq_no, priority_no, bl_no and last_entry from
                    ' the source, while last_user and last_update are set anew and active_status
                    ' is forced to 'Y'.
                    contRxSQL = "Insert INTO hman_cont_det( reference_no,shipagent_code, voyage, callsign, arrival_date, item_no, seq_no, priority_no, bl_no, "
                    contRxSQL = contRxSQL & "container_no, container_status, rack_indicator, cargo_type,  imo_class, un_no, last_user, last_update, last_entry, active_status) "
                    contRxSQL = contRxSQL & " Select '" & NewRef & "',shipagent_code, voyage, callsign, arrival_date, item_no, seq_no, priority_no, bl_no, "
                    contRxSQL = contRxSQL & "container_no, container_status, rack_indicator, cargo_type,  imo_class, un_no, '"
                    contRxSQL = contRxSQL & Replace(sLoginUser, "'", "''") & "',getdate(),last_entry,'Y' "

                    contRxSQL = contRxSQL & "from hman_cont_det Where reference_no = '" & Replace(txRefno.Text, "'", "''") & "'"
                    Action = Conn.Update_Insert_Delete_Data(contRxSQL, SqlConn)
                    ' Freight rows are copied with them, under the same bl_no and seq_no.
                    Dim cmdF As New SqlCommand("Insert INTO hman_freight_det(reference_no, voyage, callsign, arrival_date, bl_no, seq_no, item_no, total_freight, currency_total_freight, basic_freight, currency_basic_freight, baf, currency_baf, caf, currency_caf, " & _
                        "thc_charge, currency_thc, cy_charge, currency_cy, cfs_charge, currency_cfs, last_user, last_update, active_status) Select @new_refno, voyage, callsign, arrival_date, bl_no, seq_no, item_no, total_freight, currency_total_freight, " & _
                        "basic_freight, currency_basic_freight, baf, currency_baf, caf, currency_caf, thc_charge, currency_thc, cy_charge, currency_cy, cfs_charge, currency_cfs, @last_user, getdate(), 'Y' from hman_freight_det Where reference_no = @reference_no", SqlConn)
                    ' The freight copy binds its values as parameters, so txRefno.Text and
                    ' sLoginUser are passed as they are, without quote doubling. It runs whatever
                    ' the container copy returned, and any exception from ExecuteNonQuery goes to
                    ' the Catch block.
                    cmdF.Parameters.AddWithValue("@new_refno", NewRef)
                    cmdF.Parameters.AddWithValue("@last_user", sLoginUser)
                    cmdF.Parameters.AddWithValue("@reference_no", txRefno.Text)
                    cmdF.ExecuteNonQuery()
                End If

                ' Reload order matters: SetDataToUI and Set_DataGrid receive NewRef, so after a
                ' copy the form shows the new reference and not the source.
                MsgBox("Copy Reference : " & txRefno.Text & " To Reference : " & NewRef & " Completed")
                gen.Updaterefno("MMAN")
                SetDataToUI(NewRef)
                Set_DataGrid(NewRef)

                Conn.CloseConnection(SqlConn)
            End If


        Catch ex As Exception
            ' Rows already inserted under NewRef in hman_edi, hman_bl_edi and hman_cont_det are
            ' deleted on the same SqlConn before it is closed. The reference counter was not
            ' advanced unless the exception came after gen.Updaterefno.
            recStr = "Delete From hman_edi where reference_no = '" & NewRef & "' "
            Conn.Update_Insert_Delete_Data(recStr, SqlConn)
            catchdel = "Delete From hman_bl_edi where reference_no = '" & NewRef & "' "
            Conn.Update_Insert_Delete_Data(catchdel, SqlConn)
            recStr = "Delete From hman_cont_det where reference_no = '" & NewRef & "'"
            Conn.Update_Insert_Delete_Data(recStr, SqlConn)
            Conn.CloseConnection(SqlConn)
            MsgBox("Copy Reference : " & txRefno.Text & " Failed ")
        End Try
    End Sub

#Region "EditH"
    ''' <summary>
    ''' The unlocked fields are locked again at the end of btSaveH_Click, whether that save
    ''' succeeds, fails or throws.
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

    Private Sub btSaveH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSaveH.Click
        Dim ObjectResult As Boolean = False
        Dim Cmd As String = ""
        Dim str As String
        '------------------------
        Dim OldRCVNo As String = ""
        Dim OldCallsign As String = ""
        Dim OldVoy As String = ""
        Dim OldXMLUser As String = ""
        Dim OldAgentId As String = ""
        Dim OldAgentBranch As String = ""
        Dim OldContainerOpt As String = ""
        Dim OldOperatorBranch As String = ""
        Dim OldArrival As Date
        Dim Field As String = ""
        Dim catchStr As String = ""
        ' Save runs in three steps: read the stored header for txRefno into the Old* variables,
        ' write one tblLogEditField row per changed field, then overwrite hman_edi with the
        ' current control values.
        Try
            SqlConn = Conn.OpenConnection("")
            catchStr = "Select * from hman_edi Where reference_no = '" & Replace(txRefno.Text, "'", "''") & "'"
            ds = Conn.SelectDataset(catchStr, "Edit", SqlConn)
            dt = ds.Tables("Edit")
            ' With several rows under the reference, the last row's values win. With none, every
            ' Old* string stays empty, so no text-field change is logged.
            For Each dr In dt.Rows
                OldRCVNo = dr.Item("received_ctrn_no").ToString
                OldCallsign = dr.Item("callsign").ToString
                OldVoy = dr.Item("voyage").ToString
                OldXMLUser = dr.Item("user_id").ToString
                OldAgentId = dr.Item("company_tax_no").ToString
                OldContainerOpt = dr.Item("container_opt_tax_id").ToString
                OldAgentBranch = dr.Item("company_branch").ToString
                OldOperatorBranch = dr.Item("container_opt_branch").ToString
                ' A null arrival_date leaves OldArrival at its default date, so the new date is
                ' logged and saved.
                If Not IsDBNull(dr.Item("arrival_date")) Then OldArrival = CDate(dr.Item("arrival_date").ToString)
            Next
            Cmd = ""
            Field = ""
            'ReceiveNo----------------------
            If OldRCVNo = "" Then
            ElseIf OldRCVNo = txRCVNo.Text Then
            Else
                ' A text field is logged only when its stored value is non-empty and differs from
                ' the control. For example, old "" and new "ABC" writes no log row, but old "AB"
                ' and new "ABC" writes one. The same rule repeats for each field below.
                Field = "Receive Control No"
                Cmd = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                Cmd = Cmd & "VALUES('MMAN','" & Replace(txRefno.Text, "'", "''") & "','" & Field & "','" & Replace(OldRCVNo, "'", "''") & "','" & Replace(txRCVNo.Text, "'", "''") & "','" & Replace(sLoginUser, "'", "''") & "',getdate())"
                Conn.Update_Insert_Delete_Data(Cmd, SqlConn)
            End If
            'Callsign----------------------
            If OldCallsign = "" Then
            ElseIf OldCallsign = txCallsign.Text Then
            Else
                Field = "Callsign"
                Cmd = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                Cmd = Cmd & "VALUES('MMAN','" & Replace(txRefno.Text, "'", "''") & "','" & Field & "','" & Replace(OldCallsign, "'", "''") & "','" & Replace(txCallsign.Text, "'", "''") & "','" & Replace(sLoginUser, "'", "''") & "',getdate())"
                Conn.Update_Insert_Delete_Data(Cmd, SqlConn)
            End If
            'Voyage----------------------
            If OldVoy = "" Then
            ElseIf OldVoy = txVoy.Text Then
            Else
                Field = "Voyage"
                Cmd = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                Cmd = Cmd & "VALUES('MMAN','" & Replace(txRefno.Text, "'", "''") & "','" & Field & "','" & Replace(OldVoy, "'", "''") & "','" & Replace(txVoy.Text, "'", "''") & "','" & Replace(sLoginUser, "'", "''") & "',getdate())"
                Conn.Update_Insert_Delete_Data(Cmd, SqlConn)
            End If
            'XML User Login----------------------
            If OldXMLUser = "" Then
            ElseIf OldXMLUser = txUserId.Text Then
            Else
                Field = "XML User Id"
                Cmd = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                Cmd = Cmd & "VALUES('MMAN','" & Replace(txRefno.Text, "'", "''") & "','" & Field & "','" & Replace(OldXMLUser, "'", "''") & "','" & Replace(txUserId.Text, "'", "''") & "','" & Replace(sLoginUser, "'", "''") & "',getdate())"
                Conn.Update_Insert_Delete_Data(Cmd, SqlConn)
            End If
            'Ship Agent(1)-----------------------------
            If OldAgentId = "" Then
            ElseIf OldAgentId = txShipId.Text Then
            Else
                Field = "Ship Agent Tax ID"
                'Set Log 
                Cmd = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                Cmd = Cmd & "VALUES('MMAN','" & Replace(txRefno.Text, "'", "''") & "','" & Field & "','" & Replace(OldAgentId, "'", "''") & "','" & Replace(txShipId.Text, "'", "''") & "','" & Replace(sLoginUser, "'", "''") & "',getdate())"
                Conn.Update_Insert_Delete_Data(Cmd, SqlConn)
            End If
            'Ship Agent(2)-----------------------------
            If OldAgentBranch = "" Then
            ElseIf OldAgentBranch = txShipBranch.Text Then
            Else
                Field = "Ship Agent Branch"
                'Set Log 
                Cmd = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                Cmd = Cmd & "VALUES('MMAN','" & Replace(txRefno.Text, "'", "''") & "','" & Field & "','" & Replace(OldAgentBranch, "'", "''") & "','" & Replace(txShipBranch.Text, "'", "''") & "','" & Replace(sLoginUser, "'", "''") & "',getdate())"
                Conn.Update_Insert_Delete_Data(Cmd, SqlConn)
            End If
            'Container operator----------------------
            If OldContainerOpt = "" Then
            ElseIf OldContainerOpt = cbOperator.Text Then
            Else
                Field = "Container Operator"
                ' Set Log 
                Cmd = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                Cmd = Cmd & "VALUES('MMAN','" & Replace(txRefno.Text, "'", "''") & "','" & Field & "','" & Replace(OldContainerOpt, "'", "''") & "','" & Replace(cbOperator.Text, "'", "''") & "','" & Replace(sLoginUser, "'", "''") & "',getdate())"
                Conn.Update_Insert_Delete_Data(Cmd, SqlConn)
            End If
            'Container operator Branch----------------------
            If OldOperatorBranch = "" Then
            ElseIf OldOperatorBranch = txOptBranch.Text Then
            Else
                Field = "Container Operator Branch"
                'Set Log 
                Cmd = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                Cmd = Cmd & "VALUES('MMAN','" & Replace(txRefno.Text, "'", "''") & "','" & Field & "','" & Replace(OldOperatorBranch, "'", "''") & "','" & Replace(txOptBranch.Text, "'", "''") & "','" & Replace(sLoginUser, "'", "''") & "',getdate())"
                Conn.Update_Insert_Delete_Data(Cmd, SqlConn)
            End If

            'arrival---------------------
            If OldArrival = dtpArrival.Value Then
            Else
                ' Arrival has no empty-value skip, and the comparison includes the time part of
                ' dtpArrival.Value, so a change in time alone is logged. The old value is logged
                ' through Date.ToString (current culture) and the new one as the picker's display
                ' text.
                Field = "Berth Date"
                'Set Log 
                Cmd = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                Cmd = Cmd & "VALUES('MMAN','" & Replace(txRefno.Text, "'", "''") & "','" & Field & "','" & OldArrival.ToString() & "','" & dtpArrival.Text & "','" & Replace(sLoginUser, "'", "''") & "',getdate())"
                Conn.Update_Insert_Delete_Data(Cmd, SqlConn)
            End If

            ' Every header column is overwritten from the controls, whatever changed. arrival_date
            ' is formatted as yyyy-MM-dd HH:mm:ss with the invariant culture, so the literal is
            ' the same under any client locale.
            str = "Update hman_edi Set received_ctrn_no = '" & Replace(txRCVNo.Text, "'", "''") & "'"
            str = str & ",container_opt_tax_id = '" & Replace(Me.cbOperator.Text, "'", "''") & "'"
            str = str & ",container_opt_branch = '" & Replace(Me.txOptBranch.Text, "'", "''") & "'"
            str = str & ",arrival_date = '" & Me.dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'"
            str = str & ",company_tax_no = '" & Replace(Me.txShipId.Text, "'", "''") & "'"
            str = str & ",company_branch = '" & Replace(Me.txShipBranch.Text, "'", "''") & "'"
            str = str & ",user_id = '" & Replace(Me.txUserId.Text, "'", "''") & "'"
            str = str & ",callsign = '" & Replace(Me.txCallsign.Text, "'", "''") & "'"
            str = str & ",voyage = '" & Replace(Me.txVoy.Text, "'", "''") & "'"

            str = str & " Where reference_no = '" & Replace(txRefno.Text, "'", "''") & "'"
            ObjectResult = Conn.Update_Insert_Delete_Data(str, SqlConn)
            ' The returned Boolean only picks the message. Log rows written above remain whether
            ' the update succeeds or not.
            If ObjectResult Then
                MsgBox("Save Edit Success")
            Else
                MsgBox("Save Edit Unsuccess")
            End If
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            MsgBox("Save Edit Error : " & ex.ToString)
            Conn.CloseConnection(SqlConn)
        End Try

        ' These lines run after success, failure and exception alike. txRCVNo is made read-only
        ' rather than disabled, so it stays enabled after saving.
        txRCVNo.ReadOnly = True
        txCallsign.Enabled = False
        txVoy.Enabled = False
        txUserId.Enabled = False
        txShipId.Enabled = False
        cbOperator.Enabled = False
        dtpArrival.Enabled = False
        btSaveH.Enabled = False
    End Sub


#End Region

#Region "ShipComboSelect"
    ''' <summary>
    ''' An empty combo is just filled with every agent that has a tax_id. Otherwise the current text
    ''' is first resolved through SetCursorDDL with a tax_id filter, the list is refilled, and the
    ''' display text that was returned is reselected.
    ''' </summary>
    Private Sub txShipId_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles txShipId.DropDown
        Dim sSql As String = ""

        If Me.txShipId.Text = "" Then
            sSql = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            Set_Dropdown(sSql, "shipagent", Me.txShipId, "Show", "tax_id")
        Else
            sSql = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            Dim ObjectResult As String = ""

            ObjectResult = SetCursorDDL(sSql, "shipagent_", " and tax_id = '" + Replace(Me.txShipId.Text, "'", "''") + "'")
            Set_Dropdown(sSql, "shipagent", Me.txShipId, "Show", "tax_id")
            ' The search starts after index 1 when the list has more than two items and from the
            ' beginning otherwise. A result of 0 or -1 (not found) leaves the selection as
            ' Set_Dropdown left it.
            Dim i As Integer = Me.txShipId.FindStringExact(ObjectResult, If(Me.txShipId.Items.Count > 2, 1, -1))
            If i > 0 Then
                Me.txShipId.SelectedIndex = i
            End If
        End If
    End Sub

    Private Sub txShipId_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txShipId.KeyDown
        DDLshowlist(txShipId, e)
    End Sub

    ''' <summary>
    ''' With text but no usable SelectedValue the handler does nothing. With a value, the list is
    ''' reloaded filtered to that tax_id. Empty text clears the agent name but not the branch.
    ''' </summary>
    Private Sub txShipId_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txShipId.LostFocus
        Dim sSql As String = ""
        If Me.txShipId.Text <> "" Then
            If Me.txShipId.SelectedValue Is Nothing OrElse IsDBNull(Me.txShipId.SelectedValue) OrElse Me.txShipId.SelectedValue.ToString = Nothing Then
                Exit Sub
            End If
            sSql = " Select tax_id from shipagent where tax_id = '" & Replace(Me.txShipId.SelectedValue.ToString, "'", "''") & "'"
            Set_Dropdown2(sSql, "shipagent", Me.txShipId, "tax_id")
        Else
            Me.txShipName.Text = ""
        End If
    End Sub

    Private Sub txShipId_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txShipId.SelectedValueChanged
        Dim sSql As String = ""
        Dim dsShip As New DataSet
        Dim dtShip As New DataTable
        If (Me.txShipId.Text <> "") Then
            If Me.txShipId.SelectedValue Is Nothing OrElse IsDBNull(Me.txShipId.SelectedValue) OrElse Me.txShipId.SelectedValue.ToString = Nothing Then
                Exit Sub
            End If
            ' This lookup also runs when the selection changes in code, e.g. from Set_Dropdown or
            ' Set_Dropdown2. With several agents sharing the tax_id, the last row's name and
            ' branch remain; with none, both fields keep their previous text.
            sSql = " Select shipagent_code,shipagent_name ,shipagent_branch  from shipagent Where tax_id = '" + Replace(Me.txShipId.SelectedValue.ToString, "'", "''") + "'"

            SqlConn = Conn.OpenConnection("")
            dsShip = Conn.SelectDataset(sSql, "Type", SqlConn)
            dtShip = dsShip.Tables("Type")
            For Each drow As Object In dtShip.Rows
                Me.txShipName.Text = drow("shipagent_name").ToString
                Me.txShipBranch.Text = drow("shipagent_branch").ToString
            Next
            Conn.CloseConnection(SqlConn)
        End If

    End Sub


    Private Sub txShipId_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles txShipId.SelectionChangeCommitted
        Dim sSql As String = ""
        Dim dsShip As New DataSet
        Dim dtShip As New DataTable
        If (Me.txShipId.Text <> "") Then
            If Me.txShipId.SelectedValue Is Nothing OrElse IsDBNull(Me.txShipId.SelectedValue) OrElse Me.txShipId.SelectedValue.ToString = Nothing Then
                Exit Sub
            End If
            ' Same lookup as SelectedValueChanged, repeated for a selection the user commits, so
            ' the name and branch are refreshed even when the value has not changed.
            sSql = " Select shipagent_code,shipagent_name ,shipagent_branch  from shipagent Where tax_id = '" + Replace(Me.txShipId.SelectedValue.ToString, "'", "''") + "'"

            SqlConn = Conn.OpenConnection("")
            dsShip = Conn.SelectDataset(sSql, "Type", SqlConn)
            dtShip = dsShip.Tables("Type")
            For Each drow As Object In dtShip.Rows
                Me.txShipName.Text = drow("shipagent_name").ToString
                Me.txShipBranch.Text = drow("shipagent_branch").ToString
            Next
            Conn.CloseConnection(SqlConn)
        End If
    End Sub


#End Region

#Region "ChooseManifestImport"
    'Choose Manifest-Import Function before Insert data to Datagrid View
    Private Sub btAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAuto.Click
        ' Blank or whitespace-only reference text stops here, because there is no saved header to
        ' attach imported data to.
        If Trim(txRefno.Text) = "" Then
            MsgBox("Please Save Header Before Choose Manifest - Import")
            Exit Sub
        End If

        ' sReferenceNo is set before the modal frmChg2 opens and cleared once the grid has been
        ' reloaded, so the shared value is non-empty only while the dialog is up.
        sReferenceNo = txRefno.Text
        frmChg2.ShowDialog()
        Set_DataGrid(sReferenceNo)
        sReferenceNo = ""

    End Sub

#End Region

#Region "ListViewSort"
    ''' <summary>
    ''' Compares two ListViewItems by the text of one subitem with String.Compare, which is case-
    ''' and culture-sensitive. It sorts ascending only, uses column 0 by default, and throws if the
    ''' column index is beyond an item's subitems.
    ''' </summary>
    Public Class ListViewItemComparer
        Implements System.Collections.IComparer
        Private col As Integer

        Public Sub New()
            col = 0
        End Sub

        Public Sub New(ByVal column As Integer)
            col = column
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim returnVal As Integer = -1
            returnVal = String.Compare(CType(x, ListViewItem).SubItems(col).Text, CType(y, ListViewItem).SubItems(col).Text)
            Return returnVal
        End Function
    End Class

    ''' <summary>
    ''' A sorter whose column and direction are set through SortColumn and Order. It starts at
    ''' column 0 with Order None, and in that state every pair compares equal.
    ''' </summary>
    Public Class ListViewColumnSorter
        Implements System.Collections.IComparer
        Private ColumnToSort As Integer
        Private OrderOfSort As System.Windows.Forms.SortOrder
        Private ObjectCompare As System.Collections.CaseInsensitiveComparer

        Public Sub New()
            ColumnToSort = 0
            OrderOfSort = System.Windows.Forms.SortOrder.None
            ObjectCompare = New System.Collections.CaseInsensitiveComparer()
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim compareResult As Integer
            Dim listviewX As ListViewItem = CType(x, ListViewItem)
            Dim listviewY As ListViewItem = CType(y, ListViewItem)
            Dim decValue As Decimal = 0
            Dim decValueY As Decimal = 0
            ' Any exception, for example ColumnToSort beyond an item's subitems, is swallowed and
            ' compareResult keeps its default 0, so that pair counts as equal.
            Try
                ' Two numeric values compare as numbers, a numeric value sorts before a
                ' non-numeric one, and two non-numeric values compare as text. Example: "10" and
                ' "9" compare as 10 > 9, while a text comparison would put "10" first.
                Dim xIsNum As Boolean = Decimal.TryParse(listviewX.SubItems(ColumnToSort).Text, decValue)
                Dim yIsNum As Boolean = Decimal.TryParse(listviewY.SubItems(ColumnToSort).Text, decValueY)
                If xIsNum And yIsNum Then
                    compareResult = Decimal.Compare(decValue, decValueY)
                ElseIf xIsNum Then
                    compareResult = -1
                ElseIf yIsNum Then
                    compareResult = 1
                Else
                    ' The text comparison ignores case, so "abc" and "ABC" compare equal and keep
                    ' no fixed order between them.
                    compareResult = ObjectCompare.Compare(listviewX.SubItems(ColumnToSort).Text, listviewY.SubItems(ColumnToSort).Text)
                End If
            Catch ex As Exception
            End Try

            ' Descending negates the ascending result, e.g. 10 vs 9 gives 1 ascending and -1
            ' descending. Any other Order value returns 0.
            If OrderOfSort = System.Windows.Forms.SortOrder.Ascending Then
                Return compareResult
            ElseIf OrderOfSort = System.Windows.Forms.SortOrder.Descending Then
                Return (-compareResult)
            Else
                Return 0
            End If
        End Function

        ''' <summary>
        ''' Both properties are read on every Compare call, so they must be set before the list view
        ''' sorts; changing them takes effect on the next sort.
        ''' </summary>
        Public Property SortColumn() As Integer
            Get
                Return ColumnToSort
            End Get
            Set(ByVal value As Integer)
                ColumnToSort = value
            End Set
        End Property

        Public Property Order() As System.Windows.Forms.SortOrder
            Get
                Return OrderOfSort
            End Get
            Set(ByVal value As System.Windows.Forms.SortOrder)
                OrderOfSort = value
            End Set
        End Property
    End Class
#End Region

End Class
