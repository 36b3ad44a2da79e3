' Fills and clears the entry fields of a vessel arrival screen, covering ports, callsign,
' transport mode and type, message function, agent and dates. Port text boxes open a port picker
' dialog on F3 and re-check the typed port when focus leaves. Most combo boxes reload their item
' list from a lookup table every time they drop down, then try to reselect the entry that was
' showing. The vessel and edit buttons open selection dialogs that hand back a key through shared
' variables (sSeq, sReferenceNo); the form then queries the database and copies the results into
' the controls. Each shared variable is cleared after use, so a later dialog that returns nothing
' is not mistaken for the previous choice.
Imports System.Data.SqlClient
Imports System.Convert
Imports System.Data.OleDb
Imports ZenneLin.modGenFunctions

Partial Public Class frmCusrep
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Puts the screen back to a blank new entry, and btAdd_Click relies on it for that. Text boxes
    ''' get empty strings, combo boxes get an empty SelectedValue, and both date pickers get today's
    ''' date.
    ''' </summary>
    Private Sub EmptyField()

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
        ' The message combo is not blanked but set to 2, which is the same message function that
        ' btnVessel_Click loads. A new entry therefore starts with that function already chosen.
        cbMessage.SelectedValue = 2
        txPOD.Text = ""
        txStatus.Text = ""
        txStatus_bkk.Text = ""
        txStatus_lcb.Text = ""
        txStatus_md.Text = ""


    End Sub

    ''' <summary>
    ''' Only F3 opens the picker. The trimmed text typed so far is passed to the dialog through the
    ''' shared sPortcase. After the dialog closes, whatever it left in sPort is written into the box
    ''' as it stands.
    ''' </summary>
    Private Sub txPOD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txPOD.KeyDown

        If e.KeyCode = Keys.F3 Then
            sPortcase = Trim(txPOD.Text)
            fromPort.ShowDialog()
            txPOD.Text = sPort
        End If
        ' sPort is cleared after every key, not only after F3, so a port chosen here can't carry
        ' over into another port box's lookup.
        sPort = ""

    End Sub

    ''' <summary>
    ''' Runs whenever focus leaves the box. If ValidatePort rejects the text, a warning is shown and
    ''' the box is handed to SelectAgain, so the user is sent back to re-enter the port.
    ''' </summary>
    Private Sub txPOD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txPOD.Leave
        If ValidatePort(txPOD.Text) Then
            Exit Sub

        Else
            MessageBox.Show("ไม่พบ Port นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
            SelectAgain(txPOD)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Same F3 picker flow as the discharge port box, but for the next port.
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
    ''' Same leave-time port check as the discharge port box.
    ''' </summary>
    Private Sub txNextport_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txNextport.Leave
        If ValidatePort(txNextport.Text) Then
            Exit Sub

        Else
            MessageBox.Show("ไม่พบ Port นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
            SelectAgain(txNextport)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Same F3 picker flow, for the last port.
    ''' </summary>
    Private Sub txLastport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txLastport.KeyDown

        If e.KeyCode = Keys.F3 Then
            sPortcase = Trim(txLastport.Text)
            fromPort.ShowDialog()
            txLastport.Text = sPort
        End If
        sPort = ""

    End Sub

    ''' <summary>
    ''' Calls the key handler directly with a synthetic F3 KeyEventArgs. The button and the keyboard
    ''' therefore share one lookup path, and the handler's sPort reset happens here too.
    ''' </summary>
    Private Sub btnF31_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnF31.Click
        txLastport_KeyDown(txLastport, New KeyEventArgs(Keys.F3))
    End Sub

    ''' <summary>
    ''' Button form of F3 for the next port box, built the same way as btnF31.
    ''' </summary>
    Private Sub btnF32_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnF32.Click
        txNextport_KeyDown(txNextport, New KeyEventArgs(Keys.F3))
    End Sub

    ''' <summary>
    ''' Same leave-time port check, for the last port.
    ''' </summary>
    Private Sub txLastport_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txLastport.Leave
        If ValidatePort(txLastport.Text) Then
            Exit Sub

        Else
            MessageBox.Show("ไม่พบ Port นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
            SelectAgain(txLastport)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the callsign list from the callsign table every time it opens. Each item shows
    ''' "callsign | vessel" and carries the bare callsign as its value.
    ''' </summary>
    Private Sub cbCallsign_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCallsign.DropDown

        Dim strSelect As String = ""
        Dim nIdx As Integer
        Dim sTmp As String

        ' With nothing typed there is nothing to reselect, so the list is only loaded.
        If cbCallsign.Text = "" Then

            strSelect = " Select callsign+' | '+vessel as Show,callsign  from callsign "
            Call Set_Dropdown(strSelect, "tblPort", cbCallsign, "Show", "callsign")

        Else
            strSelect = " Select callsign+' | '+vessel as Show,callsign  from callsign "
            sTmp = ""
            ' Fetches the display text for the typed callsign so it can be found again after the
            ' list is reloaded. The Text before the bar is used here, not SelectedValue, and quotes
            ' are doubled inline.
            sTmp = SetCursorDDL(strSelect, "tbl_Port", " Where callsign = '" & Replace(Split(cbCallsign.Text, "|")(0), "'", "''") & "'")

            ' Reloading replaces the items, so the display text fetched above is the only way to
            ' find the previous entry again.
            Call Set_Dropdown(strSelect, "tblPort", cbCallsign, "Show", "callsign")

            ' FindStringExact begins searching at the item after the start index. With more than
            ' two items, a start of 1 means the search begins at index 2 and wraps around. For
            ' example, with 5 items and the text at index 3, it returns 3. With two or fewer
            ' items, -1 searches from index 0.
            nIdx = cbCallsign.FindStringExact(sTmp, If(cbCallsign.Items.Count > 2, 1, -1))
            ' A match at index 0 or no match (-1) leaves the selection as the reload set it; only
            ' indices above 0 are applied.
            If nIdx > 0 Then
                cbCallsign.SelectedIndex = nIdx
            End If

        End If

    End Sub

    ''' <summary>
    ''' Same reload-and-reselect pattern as the callsign list. Here the display text is looked up by
    ''' the current SelectedValue rather than by the typed text.
    ''' </summary>
    Private Sub cbProcess_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbProcess.DropDown

        Dim strSelect As String = ""
        Dim nIdx As Integer
        Dim sTmp As String

        If cbProcess.Text = "" Then

            strSelect = " Select processing_desc as Show,processing_indicator  from processing_indicator "
            Call Set_Dropdown(strSelect, "tblprocessing_indicator", cbProcess, "Show", "processing_indicator")
        Else
            strSelect = " Select processing_desc as Show,processing_indicator  from processing_indicator "
            sTmp = ""
            sTmp = SetCursorDDL(strSelect, "tbl_Port", " Where processing_indicator = '" & EscapeSqlText(Convert.ToString(cbProcess.SelectedValue)) & "'")

            Call Set_Dropdown(strSelect, "tblprocessing_indicator", cbProcess, "Show", "processing_indicator")

            ' Same start-index and index-above-0 rules as the callsign list.
            nIdx = cbProcess.FindStringExact(sTmp, If(cbProcess.Items.Count > 2, 1, -1))
            If nIdx > 0 Then
                cbProcess.SelectedIndex = nIdx
            End If

        End If

    End Sub


    ''' <summary>
    ''' Same reload-and-reselect pattern, over message functions shown as "function | description".
    ''' </summary>
    Private Sub cbMessage_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMessage.DropDown

        Dim strSelect As String = ""
        Dim nIdx As Integer
        Dim sTmp As String

        If cbMessage.Text = "" Then

            strSelect = " Select message_function+' | '+message_desc as Show,message_function  from message_function "
            Call Set_Dropdown(strSelect, "message_function", cbMessage, "Show", "message_function")
        Else
            strSelect = " Select message_function+' | '+message_desc as Show,message_function  from message_function "
            sTmp = ""
            sTmp = SetCursorDDL(strSelect, "tbl_Port", " Where message_function = '" & EscapeSqlText(Convert.ToString(cbMessage.SelectedValue)) & "'")

            Call Set_Dropdown(strSelect, "message_function", cbMessage, "Show", "message_function")

            nIdx = cbMessage.FindStringExact(sTmp, If(cbMessage.Items.Count > 2, 1, -1))
            If nIdx > 0 Then
                cbMessage.SelectedIndex = nIdx
            End If

        End If

    End Sub

    ''' <summary>
    ''' Same reload-and-reselect pattern, over transport modes shown as "code | description".
    ''' </summary>
    Private Sub cbModTran_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbModTran.DropDown

        Dim strSelect As String = ""
        Dim nIdx As Integer
        Dim sTmp As String

        If cbModTran.Text = "" Then

            strSelect = " Select trans_code+' | '+trans_desc as Show,trans_code  from mode_of_transport "
            Call Set_Dropdown(strSelect, "mode_of_transport", cbModTran, "Show", "trans_code")
        Else
            strSelect = " Select trans_code+' | '+trans_desc as Show,trans_code  from mode_of_transport "
            sTmp = ""
            sTmp = SetCursorDDL(strSelect, "tbl_Port", " Where trans_code = '" & EscapeSqlText(Convert.ToString(cbModTran.SelectedValue)) & "'")

            Call Set_Dropdown(strSelect, "mode_of_transport", cbModTran, "Show", "trans_code")

            nIdx = cbModTran.FindStringExact(sTmp, If(cbModTran.Items.Count > 2, 1, -1))
            If nIdx > 0 Then
                cbModTran.SelectedIndex = nIdx
            End If

        End If

    End Sub

    ''' <summary>
    ''' Unlike the other combos, the unit list is not reloaded when it drops down.
    ''' </summary>
    Private Sub cbUnit_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbUnit.DropDown

    End Sub

    ''' <summary>
    ''' Same reload-and-reselect pattern, over transport types shown as "type | description".
    ''' </summary>
    Private Sub cbTypeTran_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTypeTran.DropDown

        Dim strSelect As String = ""
        Dim nIdx As Integer
        Dim sTmp As String

        If cbTypeTran.Text = "" Then

            strSelect = " Select type_of_transport+' | '+type_desc as Show,type_of_transport  from type_of_transport "
            Call Set_Dropdown(strSelect, "type_of_transport", cbTypeTran, "Show", "type_of_transport")
        Else
            strSelect = " Select type_of_transport+' | '+type_desc as Show,type_of_transport  from type_of_transport "
            sTmp = ""
            sTmp = SetCursorDDL(strSelect, "tbl_Port", " Where type_of_transport = '" & EscapeSqlText(Convert.ToString(cbTypeTran.SelectedValue)) & "'")

            Call Set_Dropdown(strSelect, "type_of_transport", cbTypeTran, "Show", "type_of_transport")

            nIdx = cbTypeTran.FindStringExact(sTmp, If(cbTypeTran.Items.Count > 2, 1, -1))
            If nIdx > 0 Then
                cbTypeTran.SelectedIndex = nIdx
            End If

        End If


    End Sub

    ''' <summary>
    ''' Key handling for the type combo is delegated entirely to DDLshowlist.
    ''' </summary>
    Private Sub cbTypeTran_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbTypeTran.KeyDown

        Call DDLshowlist(cbTypeTran, e)

    End Sub

    ''' <summary>
    ''' When the text was picked from the list, it holds "code | description". Split takes
    ''' everything before the first bar, so "K | desc" yields "K " and the description is dropped.
    ''' SQL Server ignores trailing spaces in an equality comparison, so the trailing space still
    ''' matches the code. Quotes are doubled inline.
    ''' </summary>
    Private Sub cbTypeTran_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTypeTran.Leave
        Dim sSplit() As String

        Dim strSelect As String = ""

        If cbTypeTran.Text = "" Then
            Exit Sub
        End If

        sSplit = Split(cbTypeTran.Text, "|")
        strSelect = " Select type_of_transport ,type_desc from type_of_transport Where type_of_transport = '" & Replace(sSplit(0), "'", "''") & "'"
        Call Set_Dropdown2(strSelect, "type_of_transport", cbTypeTran, "type_of_transport")

    End Sub

    ''' <summary>
    ''' Repeats the Leave lookup. Leave and LostFocus both fire when focus moves away, so the same
    ''' query runs twice.
    ''' </summary>
    Private Sub cbTypeTran_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTypeTran.LostFocus
        Dim sSplit() As String

        Dim strSelect As String = ""

        If cbTypeTran.Text = "" Then
            Exit Sub
        End If

        sSplit = Split(cbTypeTran.Text, "|")
        strSelect = " Select type_of_transport ,type_desc from type_of_transport Where type_of_transport = '" & Replace(sSplit(0), "'", "''") & "'"
        Call Set_Dropdown2(strSelect, "type_of_transport", cbTypeTran, "type_of_transport")

    End Sub


    ''' <summary>
    ''' Fills the description box to match the chosen type code. The guard exits on DBNull, Nothing,
    ''' or an empty value, because in VB a string compared with Nothing is equal when it is empty.
    ''' </summary>
    Private Sub cbTypeTran_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTypeTran.SelectedIndexChanged
        Dim StrSQL As String = ""
        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim dr As Object

        If cbTypeTran.Text = "" Then
            Exit Sub
        End If
        If IsDBNull(cbTypeTran.SelectedValue) = True OrElse cbTypeTran.SelectedValue Is Nothing OrElse cbTypeTran.SelectedValue.ToString = Nothing Then
            Exit Sub

        Else
            StrSQL = " Select type_desc from type_of_transport Where type_of_transport = '" & EscapeSqlText(cbTypeTran.SelectedValue.ToString) & "'"
            SqlConn = Conn.OpenConnection("")
            ds = Conn.SelectDataset(StrSQL, "Type", SqlConn)
            dt = ds.Tables("Type")
            ' Rows are not expected to repeat. If several do, the last one's description wins; if
            ' there are none, the description box keeps its old text.
            For Each dr In dt.Rows
                txTypeTran.Text = dr("type_desc").ToString
            Next
            Conn.CloseConnection(SqlConn)
        End If

    End Sub


    ''' <summary>
    ''' Runs the same description lookup as SelectedIndexChanged, for a choice the user commits from
    ''' the list.
    ''' </summary>
    Private Sub cbTypeTran_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTypeTran.SelectionChangeCommitted
        Dim StrSQL As String = ""
        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim dr As Object

        If cbTypeTran.Text = "" Then
            Exit Sub
        End If
        If IsDBNull(cbTypeTran.SelectedValue) = True Or cbTypeTran.SelectedValue.ToString = Nothing Then
            Exit Sub

        Else
            StrSQL = " Select type_desc from type_of_transport Where type_of_transport = '" & EscapeSqlText(cbTypeTran.SelectedValue.ToString) & "'"
            SqlConn = Conn.OpenConnection("")
            ds = Conn.SelectDataset(StrSQL, "Type", SqlConn)
            dt = ds.Tables("Type")
            For Each dr In dt.Rows
                txTypeTran.Text = dr("type_desc").ToString
            Next
            Conn.CloseConnection(SqlConn)
        End If

    End Sub

    ''' <summary>
    ''' "VSL" tells the shared vessel dialog which mode to run in. The dialog returns its pick
    ''' through sSeq, and an empty sSeq means nothing was chosen.
    ''' </summary>
    Private Sub btnVessel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnVessel.Click

        sCaseSelectVSL = "VSL"
        frmSelectVessel.ShowDialog()

        If sSeq <> "" Then

            Dim ds As New DataSet
            Dim dt As New DataTable
            Dim StrSQL As String

            StrSQL = " Select * from vessel_edi Where seq_no = '" & EscapeSqlText(sSeq) & "'"
            SqlConn = Conn.OpenConnection("")
            ds = Conn.SelectDataset(StrSQL, "vessel_edi", SqlConn)
            dt = ds.Tables("vessel_edi")
            ' The connection is closed before the rows are read. dt is a filled, disconnected
            ' table, so the loop below can open its own connections.
            Conn.CloseConnection(SqlConn)

            Dim drVessel As Object

            For Each drVessel In dt.Rows
                Dim strSelect As String = ""
                strSelect = " Select * from callsign where callsign = '" & EscapeSqlText(drVessel("callsign").ToString) & "'"
                ' The callsign combo gets text only, not a SelectedValue, so it shows the raw
                ' callsign until its list is reloaded.
                cbCallsign.Text = drVessel("callsign").ToString

                Dim ds2 As New DataSet
                Dim dt2 As New DataTable

                SqlConn = Conn.OpenConnection("")
                ds2 = Conn.SelectDataset(strSelect, "callsigns", SqlConn)
                dt2 = ds2.Tables("callsigns")
                For Each dr In dt2.Rows
                    txNational.Text = dr("nationality").ToString
                    txDead.Text = dr("dwt").ToString
                    txNet.Text = dr("nrt").ToString
                    txGross.Text = dr("grt").ToString
                    ' A blank or all-space IMO number is shown as "N/A" rather than left empty.
                    If Trim(dr("shipIMO_no").ToString) = "" Then
                        txShipIMO.Text = "N/A"
                    Else
                        txShipIMO.Text = dr("shipIMO_no").ToString

                    End If
                Next
                Conn.CloseConnection(SqlConn)

                strSelect = " Select processing_desc,processing_indicator  from processing_indicator where processing_indicator = '" & EscapeSqlText(drVessel("processing_indicator").ToString) & "'"
                ' The process combo is loaded from a query filtered to this vessel's indicator. It
                ' ends up holding only that entry, shown by its description.
                Call Set_Dropdown(strSelect, "tblprocessing_indicator", cbProcess, "processing_desc", "processing_indicator")

                strSelect = " Select type_desc ,type_of_transport  from type_of_transport where type_of_transport = '" & EscapeSqlText(drVessel("type_of_transport").ToString) & "'"
                ' The type combo is loaded from a filtered query showing the code. Set_Dropdown3
                ' then also receives the description box, so txTypeTran can be filled with
                ' type_desc.
                Call Set_Dropdown(strSelect, "type_of_transport", cbTypeTran, "type_of_transport", "type_of_transport")
                Call Set_Dropdown3(strSelect, "type_of_transport", cbTypeTran, "type_of_transport", txTypeTran, "type_desc")

                Dim ds1 As New DataSet
                Dim dt1 As New DataTable
                Dim dr1 As Object
                Dim strSQL1 As String

                strSQL1 = " Select * from shipagent where shipagent_code = '" & EscapeSqlText(drVessel("shipagent_code").ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                ds1 = Conn.SelectDataset(strSQL1, "shipagent", SqlConn)
                dt1 = ds1.Tables("shipagent")

                For Each dr1 In dt1.Rows
                    txShipName.Text = dr1("shipagent_name").ToString
                Next
                Conn.CloseConnection(SqlConn)
                ' Agent tax id and branch come from the vessel row itself; only the agent name
                ' needed the lookup above.
                txShipId.Text = drVessel("shipagent_tax_id").ToString
                txShipBranch.Text = drVessel("shipagent_branch").ToString
                txVessel.Text = drVessel("vessel").ToString
                txUserid.Text = drVessel("user_id").ToString
                txRCVNO.Text = drVessel("received_ctrn_no").ToString
                txVoy.Text = drVessel("voyage").ToString
                txPOD.Text = drVessel("port_of_discharge").ToString
                ' The DateTime pickers receive strings, which VB converts implicitly. The berth
                ' date takes arrival_date as well.
                dtpArrival.Value = drVessel("arrival_date").ToString
                dtpBerth.Value = drVessel("arrival_date").ToString
                txBerthNo.Text = drVessel("Berth_no").ToString

                ' As in EmptyField, the message combo is loaded with function '2' only.
                strSelect = " Select message_desc ,message_function  from message_function where message_function = '2'"
                Call Set_Dropdown(strSelect, "message_function", cbMessage, "message_desc", "message_function")

            Next
            ' Focus moves to the master field, which this load does not fill.
            txMaster.Select()
            Conn.CloseConnection(SqlConn)
        End If
        ' Cleared even when the dialog returned nothing, so the next click starts from an empty
        ' key.
        sSeq = ""

    End Sub

    ''' <summary>
    ''' "VSED" puts the shared selection dialog into edit mode. A non-empty sReferenceNo is loaded
    ''' by SetDataToUI, and btEditH is enabled only after a record has been loaded.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdit.Click

        sCaseSelectVSL = "VSED"
        frmSelectdata.ShowDialog()

        If sReferenceNo <> "" Then
            SetDataToUI(sReferenceNo)
            btEditH.Enabled = True
        End If
        ' Cleared after every attempt, so a cancelled dialog never reloads the previous reference.
        sReferenceNo = ""

    End Sub

    ''' <summary>
    ''' Starting a new entry only clears the fields; btEditH is not changed here.
    ''' </summary>
    Private Sub btAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAdd.Click

        Call EmptyField()

    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal, for example a'b
    ''' becomes a''b. Nothing becomes an empty string, so callers can pass a possibly missing value
    ''' straight in.
    ''' </summary>
    Private Function EscapeSqlText(ByVal value As String) As String
        If value Is Nothing Then
            Return ""
        End If
        Return Replace(value, "'", "''")
    End Function

End Class
