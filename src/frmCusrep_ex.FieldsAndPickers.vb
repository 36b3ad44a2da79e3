' Manages the vessel-information part of the form: clearing its fields, entering ports with an F3
' picker and checking them on leave, filling combo boxes from lookup tables, and loading a record
' chosen in a selection dialog. Dialogs exchange values through shared variables rather than
' return values: the caller sets sPortcase or sCaseSelectVSL, shows the dialog modally, then reads
' sPort, sSeq or sReferenceNo and clears it afterwards. Most combo DropDown handlers rebuild their
' list through Set_Dropdown and, when the box already has text, try to reselect the matching
' entry. Direct database reads open SqlConn through Conn, fill a DataSet, copy values into
' controls and close the connection.
Imports System.Data.SqlClient
Partial Public Class frmCusrep_ex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets the vessel fields to blank, both date pickers to today and the message combo to value
    ''' 2, the same message_function code that btnVessel_Click loads; btAdd_Click calls this to
    ''' start a new entry.
    ''' </summary>
    Private Sub EmptyField()
        '---------------VSL INFORMATION ------------------
        txRefno.Text = ""
        txRCVNO.Text = ""
        txVessel.Text = ""
        cbCallsign.SelectedValue = ""
        cbProcess.SelectedValue = ""
        txShipId.Text = ""
        txShipName.Text = ""
        txShipBranch.Text = ""
        txUserid.Text = ""
        cbModTran.SelectedValue = ""
        cbTypeTran.SelectedValue = ""
        txTypeTran.Text = ""
        cbUnit.SelectedValue = ""
        txMaster.Text = ""
        txShipIMO.Text = ""
        txUserid.Text = ""
        txDead.Text = ""
        txGross.Text = ""
        txNational.Text = ""
        txNet.Text = ""
        txResponse.Text = ""
        txVoy.Text = ""
        txLastport.Text = ""
        txNextport.Text = ""
        txBerthNo.Text = ""
        dtpArrival.Value = Today
        dtpBerth.Value = Today
        txGWeight.Text = ""
        cbUnit.SelectedValue = ""
        txMBLNo.Text = ""
        txHBLNo.Text = ""
        txContNo.Text = ""
        cbMessage.SelectedValue = 2
        txPOD.Text = ""
        txStatus.Text = ""
        txStatus_bkk.Text = ""
        txStatus_lcb.Text = ""
        txStatus_md.Text = ""

    End Sub

    ''' <summary>
    ''' F3 opens the port picker: the trimmed text goes to the picker through sPortcase, and the
    ''' port chosen comes back in sPort and replaces the text. Because sPort is cleared after each
    ''' key press, a picker that sets nothing leaves the box empty.
    ''' </summary>
    Private Sub txPOD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txPOD.KeyDown
        If e.KeyCode = Keys.F3 Then
            sPortcase = Trim(txPOD.Text)
            fromPort.ShowDialog()
            txPOD.Text = sPort
        End If
        ' Runs for every key, not only F3, so sPort never carries a value from one picker call
        ' into another field.
        sPort = ""
    End Sub

    ''' <summary>
    ''' On leaving, the text is checked with ValidatePort; if that fails, a warning box is shown and
    ''' the box is passed to SelectAgain.
    ''' </summary>
    Private Sub txPOD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txPOD.Leave
        If ValidatePort(txPOD.Text) = False Then
            MessageBox.Show("ไม่พบ Port นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
            SelectAgain(txPOD)
        End If
    End Sub

    ''' <summary>
    ''' Same picker handshake as txPOD_KeyDown, writing into the next-port box; btnF32 reuses it.
    ''' </summary>
    Private Sub txNextport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txNextport.KeyDown
        If e.KeyCode = Keys.F3 Then
            sPortcase = Trim(txNextport.Text)
            fromPort.ShowDialog()
            txNextport.Text = sPort
        End If
        sPort = ""
    End Sub

    ''' <summary>
    ''' Same ValidatePort check and warning as txPOD_Leave, for the next port.
    ''' </summary>
    Private Sub txNextport_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txNextport.Leave
        If ValidatePort(txNextport.Text) = False Then
            MessageBox.Show("ไม่พบ Port นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
            SelectAgain(txNextport)
        End If
    End Sub

#Region "txLastPort"

    ''' <summary>
    ''' Same picker handshake for the last port; btnF31 reuses it.
    ''' </summary>
    Private Sub txLastport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txLastport.KeyDown
        If e.KeyCode = Keys.F3 Then
            sPortcase = Trim(txLastport.Text)
            fromPort.ShowDialog()
            txLastport.Text = sPort
        End If
        sPort = ""
    End Sub

    Private Sub btnF31_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnF31.Click
        ' Calls the key handler directly with a new F3 event, so the button and the F3 key share
        ' one code path.
        txLastport_KeyDown(txLastport, New KeyEventArgs(Keys.F3))
    End Sub

    Private Sub btnF32_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnF32.Click
        ' Opens the next-port picker by sending a new F3 event straight to txNextport_KeyDown.
        txNextport_KeyDown(txNextport, New KeyEventArgs(Keys.F3))
    End Sub

    ''' <summary>
    ''' Same ValidatePort check as the other port boxes, for the last port.
    ''' </summary>
    Private Sub txLastport_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txLastport.Leave
        If ValidatePort(txLastport.Text) = False Then
            MessageBox.Show("ไม่พบ Port นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
            SelectAgain(txLastport)
        End If
    End Sub

#End Region

    Private Sub cbCallsign_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCallsign.DropDown
        Dim sSQL As String = ""
        Dim iResult As Integer
        Dim sSelect As String
        ' An empty box just loads the full callsign list, with no reselect step.
        If cbCallsign.Text = "" Then
            sSQL = " Select callsign+' | '+vessel as Show,callsign  from callsign "
            Call Set_Dropdown(sSQL, "tblPort", cbCallsign, "Show", "callsign")
        Else
            sSQL = " Select callsign+' | '+vessel as Show,callsign  from callsign "
            sSelect = ""
            ' With text present, the part before the first '|' is taken as the callsign, so 'ABC |
            ' SEA STAR' gives 'ABC '. Single quotes are doubled to keep the value inside the SQL
            ' literal. What SetCursorDDL returns is then used as the display text to search for.
            sSelect = SetCursorDDL(sSQL, "tbl_Port", " Where callsign = '" & Replace(Split(cbCallsign.Text, "|")(0), "'", "''") & "'")
            Call Set_Dropdown(sSQL, "tblPort", cbCallsign, "Show", "callsign")
            ' FindStringExact starts searching after the given index and wraps round: with more
            ' than two items the search begins at index 2 and then wraps to 0 and 1; otherwise it
            ' begins at index 0.
            iResult = cbCallsign.FindStringExact(sSelect, If(cbCallsign.Items.Count > 2, 1, -1))
            ' Only an index above 0 is applied, so a match at index 0, or no match (-1), leaves
            ' the selection as Set_Dropdown left it.
            If iResult > 0 Then
                cbCallsign.SelectedIndex = iResult
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rebuild-and-reselect steps as cbCallsign_DropDown, but the reselect key is the current
    ''' SelectedValue rather than the text before '|'; Convert.ToString turns a Nothing value into
    ''' an empty string.
    ''' </summary>
    Private Sub cbProcess_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbProcess.DropDown
        Dim sSQL As String = ""
        Dim iResult As Integer
        Dim sSelect As String
        If cbProcess.Text = "" Then
            sSQL = " Select processing_desc as Show,processing_indicator  from processing_indicator "
            Call Set_Dropdown(sSQL, "tblprocessing_indicator", cbProcess, "Show", "processing_indicator")
        Else
            sSQL = " Select processing_desc as Show,processing_indicator  from processing_indicator "
            sSelect = ""
            sSelect = SetCursorDDL(sSQL, "tbl_Port", " Where processing_indicator = '" & Replace(Convert.ToString(cbProcess.SelectedValue), "'", "''") & "'")
            Call Set_Dropdown(sSQL, "tblprocessing_indicator", cbProcess, "Show", "processing_indicator")
            iResult = cbProcess.FindStringExact(sSelect, If(cbProcess.Items.Count > 2, 1, -1))
            If iResult > 0 Then
                cbProcess.SelectedIndex = iResult
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps for message functions; each item shows the code and description joined by ' | '.
    ''' </summary>
    Private Sub cbMessage_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMessage.DropDown
        Dim sSQL As String = ""
        Dim iResult As Integer
        Dim sSelect As String
        If cbMessage.Text = "" Then
            sSQL = " Select message_function+' | '+message_desc as Show,message_function  from message_function "
            Call Set_Dropdown(sSQL, "message_function", cbMessage, "Show", "message_function")
        Else
            sSQL = " Select message_function+' | '+message_desc as Show,message_function  from message_function "
            sSelect = ""
            sSelect = SetCursorDDL(sSQL, "tbl_Port", " Where message_function = '" & Replace(Convert.ToString(cbMessage.SelectedValue), "'", "''") & "'")
            Call Set_Dropdown(sSQL, "message_function", cbMessage, "Show", "message_function")
            iResult = cbMessage.FindStringExact(sSelect, If(cbMessage.Items.Count > 2, 1, -1))
            If iResult > 0 Then
                cbMessage.SelectedIndex = iResult
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rebuild-and-reselect steps for mode of transport, keyed on the selected trans_code.
    ''' </summary>
    Private Sub cbModTran_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbModTran.DropDown
        Dim sSQL As String = ""
        Dim iResult As Integer
        Dim sSelect As String
        If cbModTran.Text = "" Then
            sSQL = " Select trans_code+' | '+trans_desc as Show,trans_code  from mode_of_transport "
            Call Set_Dropdown(sSQL, "mode_of_transport", cbModTran, "Show", "trans_code")
        Else
            sSQL = " Select trans_code+' | '+trans_desc as Show,trans_code  from mode_of_transport "
            sSelect = ""
            sSelect = SetCursorDDL(sSQL, "tbl_Port", " Where trans_code = '" & Replace(Convert.ToString(cbModTran.SelectedValue), "'", "''") & "'")
            Call Set_Dropdown(sSQL, "mode_of_transport", cbModTran, "Show", "trans_code")
            iResult = cbModTran.FindStringExact(sSelect, If(cbModTran.Items.Count > 2, 1, -1))
            If iResult > 0 Then
                cbModTran.SelectedIndex = iResult
            End If
        End If
    End Sub

    Private Sub cbUnit_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbUnit.DropDown


    End Sub

    ''' <summary>
    ''' Same rebuild-and-reselect steps for type of transport, keyed on the selected code.
    ''' </summary>
    Private Sub cbTypeTran_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTypeTran.DropDown
        Dim sSQL As String = ""
        Dim iResult As Integer
        Dim sSelect As String
        If cbTypeTran.Text = "" Then
            sSQL = " Select type_of_transport+' | '+type_desc as Show,type_of_transport  from type_of_transport "
            Call Set_Dropdown(sSQL, "type_of_transport", cbTypeTran, "Show", "type_of_transport")
        Else
            sSQL = " Select type_of_transport+' | '+type_desc as Show,type_of_transport  from type_of_transport "
            sSelect = ""
            sSelect = SetCursorDDL(sSQL, "tbl_Port", " Where type_of_transport = '" & Replace(Convert.ToString(cbTypeTran.SelectedValue), "'", "''") & "'")
            Call Set_Dropdown(sSQL, "type_of_transport", cbTypeTran, "Show", "type_of_transport")
            iResult = cbTypeTran.FindStringExact(sSelect, If(cbTypeTran.Items.Count > 2, 1, -1))
            If iResult > 0 Then
                cbTypeTran.SelectedIndex = iResult
            End If
        End If
    End Sub

    ''' <summary>
    ''' Key handling is handed to DDLshowlist together with the event args.
    ''' </summary>
    Private Sub cbTypeTran_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbTypeTran.KeyDown
        Call DDLshowlist(cbTypeTran, e)

    End Sub

    ''' <summary>
    ''' When focus leaves with text present, only the code before the first '|' is looked up and
    ''' passed with the combo to Set_Dropdown2. So text such as 'AB | anything' is matched by 'AB '
    ''' alone; SQL Server's = ignores the trailing space.
    ''' </summary>
    Private Sub cbTypeTran_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTypeTran.Leave
        Dim sSQL As String = ""
        Dim b As String() 'To Seperate String
        If cbTypeTran.Text <> "" Then
            b = Split(cbTypeTran.Text, "|")
            sSQL = " Select type_of_transport ,type_desc from type_of_transport Where type_of_transport = '" & Replace(b(0), "'", "''") & "'"
            Call Set_Dropdown2(sSQL, "type_of_transport", cbTypeTran, "type_of_transport")
        End If
    End Sub

#Region "cbTypeTran_LostFocus"

    ''' <summary>
    ''' Leave and LostFocus both fire when focus moves away, so this identical lookup runs a second
    ''' time.
    ''' </summary>
    Private Sub cbTypeTran_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTypeTran.LostFocus
        Dim sSQL As String = ""
        Dim b As String() 'To Seperate String
        If cbTypeTran.Text <> "" Then
            b = Split(cbTypeTran.Text, "|")
            sSQL = " Select type_of_transport ,type_desc from type_of_transport Where type_of_transport = '" & Replace(b(0), "'", "''") & "'"
            Call Set_Dropdown2(sSQL, "type_of_transport", cbTypeTran, "type_of_transport")
        End If
    End Sub

#End Region


    Private Sub cbTypeTran_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTypeTran.SelectedIndexChanged
        Dim sSQL As String = ""
        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim dr As Object
        If cbTypeTran.Text <> "" Then
            ' No lookup runs when the value is DBNull or Nothing. Comparing a String to Nothing in
            ' VB is also true for "", so an empty value is skipped too.
            If IsDBNull(cbTypeTran.SelectedValue) = True OrElse cbTypeTran.SelectedValue Is Nothing OrElse cbTypeTran.SelectedValue.ToString = Nothing Then
            Else
                ' The description of the selected code is copied into txTypeTran; with several
                ' rows the last one wins, and with none the box keeps its old text.
                sSQL = " Select type_desc from type_of_transport Where type_of_transport = '" & Replace(cbTypeTran.SelectedValue.ToString, "'", "''") & "'"

                ' The connection is opened for this one lookup and closed once the rows are read.
                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(sSQL, "Type", SqlConn)
                dt = ds.Tables("Type")

                For Each dr In dt.Rows
                    txTypeTran.Text = dr("type_desc").ToString
                Next
                Conn.CloseConnection(SqlConn)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Fires only when the user commits a choice, and repeats the description lookup done in
    ''' SelectedIndexChanged.
    ''' </summary>
    Private Sub cbTypeTran_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTypeTran.SelectionChangeCommitted
        Dim sSQL As String = ""
        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim dr As Object
        If cbTypeTran.Text <> "" Then
            If IsDBNull(cbTypeTran.SelectedValue) = True Or cbTypeTran.SelectedValue.ToString = Nothing Then
            Else
                sSQL = " Select type_desc from type_of_transport Where type_of_transport = '" & Replace(cbTypeTran.SelectedValue.ToString, "'", "''") & "'"

                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(sSQL, "Type", SqlConn)
                dt = ds.Tables("Type")

                For Each dr In dt.Rows
                    txTypeTran.Text = dr("type_desc").ToString
                Next
                Conn.CloseConnection(SqlConn)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets sCaseSelectVSL to VSL before showing frmSelectVessel modally; the dialog's choice
    ''' arrives in sSeq, and an empty sSeq means nothing is loaded.
    ''' </summary>
    Private Sub btnVessel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVessel.Click
        sCaseSelectVSL = "VSL"
        frmSelectVessel.ShowDialog()
        If sSeq <> "" Then
            Dim sSQL As String
            Dim sSQL_agent As String
            Dim ds As New DataSet
            Dim ds2, ds_agent As DataSet
            Dim dt As New DataTable
            Dim dt2, dt_agent As DataTable
            Dim dr_vsl As Object
            Dim dr_agent As Object
            ' The seq_no filter takes sSeq as a bare numeric literal, without quotes.
            sSQL = " Select * from vessel_edi Where seq_no = " & sSeq
            SqlConn = Conn.OpenConnection("")
            ds = Conn.SelectDataset(sSQL, "vessel_edi", SqlConn)
            dt = ds.Tables("vessel_edi")
            Conn.CloseConnection(SqlConn)
            ' Each vessel_edi row fills the form, so if several rows match, the last row's values
            ' remain.
            For Each dr_vsl In dt.Rows
                Dim sSQL2 As String = ""
                sSQL2 = " Select * from callsign where callsign = '" & Replace(dr_vsl("callsign").ToString, "'", "''") & "'"

                cbCallsign.Text = dr_vsl("callsign").ToString

                ds2 = New DataSet
                dt2 = New DataTable

                SqlConn = Conn.OpenConnection("")
                ds2 = Conn.SelectDataset(sSQL2, "callsigns", SqlConn)
                dt2 = ds2.Tables("callsigns")

                For Each dr In dt2.Rows

                    txNational.Text = dr("nationality").ToString
                    txDead.Text = dr("dwt").ToString
                    txNet.Text = dr("nrt").ToString
                    txGross.Text = dr("grt").ToString

                    ' A blank or whitespace-only IMO number is shown as N/A.
                    If Trim(dr("shipIMO_no").ToString) = "" Then
                        txShipIMO.Text = "N/A"
                    Else
                        txShipIMO.Text = dr("shipIMO_no").ToString
                    End If

                Next
                Conn.CloseConnection(SqlConn)

                ' ------------------ HDR

                sSQL2 = " Select processing_desc,processing_indicator  from processing_indicator where processing_indicator = '" & Replace(dr_vsl("processing_indicator").ToString, "'", "''") & "'"
                ' The processing and type combos are rebuilt from queries filtered to the vessel's
                ' own code, so each list holds just that code's rows.
                Call Set_Dropdown(sSQL2, "tblprocessing_indicator", cbProcess, "processing_desc", "processing_indicator")

                sSQL2 = " Select type_desc ,type_of_transport  from type_of_transport where type_of_transport = '" & Replace(dr_vsl("type_of_transport").ToString, "'", "''") & "'"

                Call Set_Dropdown(sSQL2, "type_of_transport", cbTypeTran, "type_of_transport", "type_of_transport")

                ' Set_Dropdown3 receives the same type query, plus txTypeTran and the type_desc
                ' column name.
                Call Set_Dropdown3(sSQL2, "type_of_transport", cbTypeTran, "type_of_transport", txTypeTran, "type_desc")

                ' -------------- search shipagent for Name TextBox
                ds_agent = New DataSet
                dt_agent = New DataTable
                ' The agent name is read from shipagent, while the tax id and branch below come
                ' straight from the vessel_edi row.
                sSQL_agent = " Select * from shipagent where shipagent_code = '" & Replace(dr_vsl("shipagent_code").ToString, "'", "''") & "'"

                SqlConn = Conn.OpenConnection("")
                ds_agent = Conn.SelectDataset(sSQL_agent, "shipagent", SqlConn)
                dt_agent = ds_agent.Tables("shipagent")

                For Each dr_agent In dt_agent.Rows

                    txShipName.Text = dr_agent("shipagent_name").ToString

                Next
                Conn.CloseConnection(SqlConn)

                txShipId.Text = dr_vsl("shipagent_tax_id").ToString
                txShipBranch.Text = dr_vsl("shipagent_branch").ToString
                txVessel.Text = dr_vsl("vessel").ToString
                txUserid.Text = dr_vsl("user_id").ToString
                txRCVNO.Text = dr_vsl("received_ctrn_no").ToString
                txVoy.Text = dr_vsl("voyage").ToString
                txPOD.Text = dr_vsl("port_of_discharge").ToString
                ' Both date pickers take arrival_date. A null date becomes an empty string, which
                ' CDate cannot convert, so an exception is raised.
                dtpArrival.Value = CDate(dr_vsl("arrival_date").ToString)
                dtpBerth.Value = CDate(dr_vsl("arrival_date").ToString)
                txBerthNo.Text = dr_vsl("Berth_no").ToString

                ' The message combo is limited to message_function 2, the same value EmptyField
                ' sets.
                sSQL2 = " Select message_desc ,message_function  from message_function where message_function = '2'"
                Call Set_Dropdown(sSQL2, "message_function", cbMessage, "message_desc", "message_function")

            Next
            txMaster.Select()
            Conn.CloseConnection(SqlConn)
        End If
        ' Clearing sSeq stops a later click from reloading this vessel if the dialog sets nothing.
        sSeq = ""
    End Sub


    ''' <summary>
    ''' Sets sCaseSelectVSL to VSED before showing frmSelectdata. A non-empty sReferenceNo loads
    ''' that record through SetDataToUI and enables btEditH, and sReferenceNo is cleared either way.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        sCaseSelectVSL = "VSED"
        frmSelectdata.ShowDialog()
        If sReferenceNo <> "" Then
            SetDataToUI(sReferenceNo)
            btEditH.Enabled = True
        End If
        sReferenceNo = ""
    End Sub
    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        EmptyField()
    End Sub


End Class
