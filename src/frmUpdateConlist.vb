' Lets a user bulk-edit the container rows of one reference number in baplie_bl_edi. Loading fills
' the list lsUpdate from the table. The user ticks rows one by one, all at once, or by a
' container-number range, then ticks the fields to change and fills their inputs. btUpdate then
' sends one UPDATE per ticked row and reloads the list. Lookup combo boxes fill from
' port_lodgement, ISOType and container_status when dropped down, and their Leave or selection
' handlers write codes or related values into the inputs the update reads. Every query opens
' SqlConn through Conn and closes it again, and each value inserted into SQL text has its single
' quotes doubled.
Imports ZenneLin.modGParam
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Public Class frmUpdateConlist
    ''' <summary>
    ''' Conn is built once from StrConn and reused by every query on the form; each query still
    ''' opens and closes its own connection through it.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn) : Dim generat As New cls_generate
    ''' <summary>
    ''' Shared result fields: every Set_Dropdown call, SetGrid, ISOTypeSetContSizeType, SetCheckCont
    ''' and SetCursorDDL overwrite the dataset, and most of them the table and row fields, so these
    ''' only reflect the last such call.
    ''' </summary>
    Dim sSQLrec As New DataSet : Dim dt As DataTable : Dim dr As DataRow
    ''' <summary>
    ''' AnyData and wItem are scratch values SetGrid uses to build each list row.
    ''' </summary>
    Dim AnyData() As String : Dim wItem As ListViewItem : Dim sCaseSelect As String = ""
    ''' <summary>
    ''' Scratch SQL text shared by SetGrid, ISOTypeSetContSizeType and SetCheckCont.
    ''' </summary>
    Dim sStr As String = ""
    ''' <summary>
    ''' Called from each combo's KeyDown. Keys with codes below 32, such as Enter, Escape, Backspace
    ''' and Tab, call DropList with False. Any other key calls it with True, but only while the list
    ''' is not already dropped down.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As KeyEventArgs)
        With cbo
            If e.KeyCode < 32 Then
                DropList(cbo, False)
            Else
                If .DroppedDown = False Then
                    DropList(cbo, True)
                End If
            End If
        End With
    End Function
    ''' <summary>
    ''' Loads the query into a DataSet table named table_name and binds the combo to it, showing
    ''' display_name and returning value_name as SelectedValue. The connection is closed before
    ''' binding; on any error it is closed again and the exception is dropped without a message.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            Conn.CloseConnection(SqlConn)
            With cb_name
                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
                .DropDownWidth = 300
            End With
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    ''' <summary>
    ''' Does not bind. It sets the combo's Text to display_name from each returned row, so with
    ''' several rows the last one wins and with none the Text stays as it was. The Leave handlers
    ''' use it to replace an entry such as 'X | Name' with the bare code 'X' when that code exists.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            Dim Tbll As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            Tbll = sSQLrec.Tables(table_name)
            For Each Rowsql As DataRow In Tbll.Rows
                With cb_name
                    .Text = Rowsql(display_name).ToString
                End With
            Next
            ' For both callers display_name is the same code column Set_Dropdown already used as
            ' the value, so SelectedValue keeps coming from the code.
            With cb_name
                .ValueMember = display_name
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    ''' <summary>
    ''' Like Set_Dropdown2 but also copies value_name into txt_name. Both controls take the last
    ''' returned row's values, and with no rows neither changes.
    ''' </summary>
    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal txt_name As TextBox, ByVal value_name As String)
        Try
            Dim Tbll As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            Tbll = sSQLrec.Tables(table_name)
            For Each Rowsql As DataRow In Tbll.Rows
                With cb_name
                    .Text = Rowsql(display_name).ToString
                    txt_name.Text = Rowsql(value_name).ToString
                End With
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    ''' <summary>
    ''' FocusOnDropDown runs first; then the reference number held in modGParam is shown and its
    ''' containers are listed. Every query on the form filters by modGParam.sReferenceNo, not by the
    ''' text box.
    ''' </summary>
    Private Sub frmUpdateBL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FocusOnDropDown(Me)
        txRefNo.Text = modGParam.sReferenceNo
        SetGrid()
    End Sub
    Private Sub SetGrid()
        ' CAST(seq_no AS int) orders rows numerically, so seq 10 follows 9 rather than 1.
        sStr = "Select * from baplie_bl_edi where reference_no = '" & modGParam.sReferenceNo.Replace("'", "''") & "' order by CAST(seq_no AS int)"
        SqlConn = Conn.OpenConnection("") : sSQLrec = Conn.SelectDataset(sStr, "t", SqlConn) : dt = sSQLrec.Tables("t") : Conn.CloseConnection(SqlConn)
        Dim vContNo As String = "" : Dim Pol As String = "" : Dim vShedNo As String = "" : Dim vdeliveryPlace As String = "" : Dim vISOType As String = ""
        Dim vGrossUnit As String = ""
        ' Cleared first so reloading after an update does not duplicate rows.
        lsUpdate.Items.Clear()
        For Each dr In dt.Rows
            vContNo = dr.Item("container_no").ToString : Pol = dr.Item("pol").ToString : vShedNo = dr.Item("shed_number").ToString
            vdeliveryPlace = dr.Item("delivery_place").ToString : vISOType = dr.Item("container_size").ToString : vGrossUnit = dr.Item("wt_unit").ToString
            ' Column layout: index 0 blank, 1 container_no, 2 pol, 3 shed_number, 4
            ' delivery_place, 5 container_size, 6 wt_unit. btUpdate and SetCheckCont read the
            ' container number from SubItems(1), so that position must not move.
            Me.AnyData = New String() {"", vContNo, Pol, vShedNo, vdeliveryPlace, vISOType, vGrossUnit}
            Me.wItem = New ListViewItem(Me.AnyData)
            lsUpdate.Items.Add(wItem)
        Next
    End Sub
    ''' <summary>
    ''' Orders list rows by the text of one column using String.Compare, which is case-sensitive and
    ''' culture-aware, so '10' sorts before '9'; column 0 is the default.
    ''' </summary>
    Public Class ListViewItemComparer
        Implements IComparer
        Private col As Integer
        Public Sub New()
            col = 0
        End Sub
        Public Sub New(ByVal column As Integer)
            col = column
        End Sub
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim returnVal As Integer = -1
            returnVal = [String].Compare(CType(x, ListViewItem).SubItems(col).Text, CType(y, ListViewItem).SubItems(col).Text)
            Return returnVal
        End Function
    End Class 'ListViewItemComparer
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Sends one UPDATE per ticked row, each through its own opened and closed connection. An
    ''' exception partway leaves earlier rows already updated and skips the reset and reload below.
    ''' </summary>
    Private Sub btUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUpdate.Click
        Dim bUpdated As Boolean = False
        If lsUpdate.Items.Count > 0 Then
            For i As Integer = 0 To lsUpdate.Items.Count - 1
                ' Declared inside the loop, so the SET list and WHERE clause start fresh for every
                ' row; otherwise the container_no condition would pile up across rows.
                Dim vSql As String = "" : Dim strUpdate As String = "" : Dim strSet As String = "" : Dim strWhere As String
                Dim vContSizeType As String
                strWhere = " where reference_no = '" & modGParam.sReferenceNo.Replace("'", "''") & "' "
                vContSizeType = ""
                If lsUpdate.Items.Item(i).Checked = True Then
                    strUpdate = "Update baplie_bl_edi Set "
                    ' Each ticked field checkbox appends one assignment, comma-separated after the
                    ' first. For example, with POL and shed ticked, txPOL 'A' and cbShed 'B' give:
                    ' pol = 'A',shed_number = 'B'.
                    If chkPOL.Checked = True Then
                        If strSet = "" Then
                            strSet = "pol = '" & txPOL.Text.Replace("'", "''") & "'"
                        Else
                            strSet = strSet & ",pol = '" & txPOL.Text.Replace("'", "''") & "'"
                        End If
                    End If
                    If chkPOD.Checked = True Then
                        If strSet = "" Then
                            strSet = "pod = '" & txPOD.Text.Replace("'", "''") & "'"
                        Else
                            strSet = strSet & ",pod = '" & txPOD.Text.Replace("'", "''") & "'"
                        End If
                    End If
                    If chkShed.Checked = True Then
                        If strSet = "" Then
                            ' cbShed.Text is stored as is. Its Leave and LostFocus lookups replace
                            ' a 'code | name' entry with the bare code when that code exists;
                            ' otherwise the typed text is stored.
                            strSet = "shed_number = '" & cbShed.Text.Replace("'", "''") & "'"
                        Else
                            strSet = strSet & ",shed_number = '" & cbShed.Text.Replace("'", "''") & "'"
                        End If
                    End If
                    If chkDel.Checked = True Then
                        If strSet = "" Then
                            strSet = "delivery_place = '" & txDel.Text.Replace("'", "''") & "'"
                        Else
                            strSet = strSet & ",delivery_place = '" & txDel.Text.Replace("'", "''") & "'"
                        End If
                    End If
                    If chkUnit.Checked = True Then
                        If strSet = "" Then
                            ' container_size takes cbISOType.Text; its Leave handler sets this
                            ' text to the ISOType_Code of the selected item.
                            strSet = "container_size = '" & cbISOType.Text.Replace("'", "''") & "'"
                        Else
                            strSet = strSet & ",container_size = '" & cbISOType.Text.Replace("'", "''") & "'"
                        End If
                        ' container_sizetype is recomputed per container from that row's stored
                        ' length and height. It is added only when ISOTypeSetContSizeType returns
                        ' something; otherwise the column keeps its old value.
                        vContSizeType = ISOTypeSetContSizeType(cbISOType.Text, lsUpdate.Items.Item(i).SubItems.Item(1).Text, modGParam.sReferenceNo)
                        If vContSizeType <> "" Then
                            If strSet = "" Then
                                strSet = "container_sizetype = '" & vContSizeType.Replace("'", "''") & "'"
                            Else
                                strSet = strSet & ",container_sizetype = '" & vContSizeType.Replace("'", "''") & "'"
                            End If
                        End If
                    End If
                    If chkGUnit.Checked = True Then
                        If strSet = "" Then
                            strSet = "wt_unit = '" & cbGUnit.Text.Replace("'", "''") & "'"
                        Else
                            strSet = strSet & ",wt_unit = '" & cbGUnit.Text.Replace("'", "''") & "'"
                        End If
                    End If
                    ' Container status writes two columns together, both from text boxes filled by
                    ' cbContStatus's selection handlers.
                    If chkCStatus.Checked = True Then
                        If strSet = "" Then
                            strSet = "container_status_seq = '" & txStatus_seq.Text.Replace("'", "''") & "',status = '" & txCon_status.Text.Replace("'", "''") & "'"
                        Else
                            strSet = strSet & ",container_status_seq = '" & txStatus_seq.Text.Replace("'", "''") & "',status = '" & txCon_status.Text.Replace("'", "''") & "'"
                        End If
                    End If
                    ' With no field box ticked, the message appears once for every ticked row and
                    ' nothing is sent. bUpdated turns True only if at least one row got an UPDATE.
                    If Trim(strSet) = "" Then
                        MsgBox("ยังไม่ได้เลือก Field ที่ต้องการ Update กรุณาเลือกก่อน", MsgBoxStyle.OkOnly)
                    Else
                        ' Only this clause ties the update to the row, using the container number
                        ' from SubItems(1). If the same container_no appears more than once under
                        ' this reference, all those rows get the same values.
                        strWhere = strWhere & " and container_no = '" & lsUpdate.Items.Item(i).SubItems.Item(1).Text.Replace("'", "''") & "'"
                        vSql = strUpdate & strSet & strWhere
                        SqlConn = Conn.OpenConnection("") : Conn.Update_Insert_Delete_Data(vSql, SqlConn) : Conn.CloseConnection(SqlConn)
                        bUpdated = True
                    End If
                End If
            Next
            ' The check boxes and inputs are reset only after every row is processed. The success
            ' message shows only when an update was sent.
            chkPOL.Checked = False : chkDel.Checked = False : chkGUnit.Checked = False : chkShed.Checked = False : chkUnit.Checked = False : chkPOD.Checked = False
            chkCStatus.Checked = False : cbShed.SelectedValue = "" : cbShed.Text = "" : cbGUnit.SelectedValue = "" : cbGUnit.Text = ""
            cbISOType.SelectedValue = "" : cbISOType.Text = "" : cbContStatus.SelectedValue = "" : txCon_status.Text = "" : txStatus_seq.Text = ""
            txDel.Text = "" : txISOType.Text = "" : txPOL.Text = "" : txPOD.Text = ""
            If bUpdated Then MsgBox("Update Successful")
        End If
        ' Reloads from the table even when the list was empty; the new items come unticked and
        ' show what was written.
        SetGrid()
    End Sub
    ''' <summary>
    ''' Rebinds on every drop-down, so the list reflects port_lodgement at that moment. Each entry
    ''' shows 'code | name' with the code as value.
    ''' </summary>
    Private Sub cbShed_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed.DropDown
        Dim sSql As String = ""
        sSql = " Select lodgement_code+' | '+lodgement_name as Show,lodgement_code  from port_lodgement "
        Set_Dropdown(sSql, "port_lodgement", cbShed, "Show", "lodgement_code")
    End Sub
    Private Sub cbShed_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbShed.KeyDown
        DDLshowlist(cbShed, e)
    End Sub
    ''' <summary>
    ''' Takes the text before the first '|', trailing space included, and looks it up as a lodgement
    ''' code; text without a '|' is looked up whole.
    ''' </summary>
    Private Sub cbShed_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed.Leave
        Dim sSql As String = "" : Dim sShed() As String
        sShed = Split(cbShed.Text, "|")
        sSql = " Select lodgement_code from port_lodgement where lodgement_code = '" & sShed(0).Replace("'", "''") & "'"
        Set_Dropdown2(sSql, "port_lodgement", cbShed, "lodgement_code")
    End Sub
    ''' <summary>
    ''' Runs the same lookup as cbShed_Leave; when focus leaves, both events fire and the query runs
    ''' once for each.
    ''' </summary>
    Private Sub cbShed_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed.LostFocus
        Dim sSql As String = "" : Dim sShed() As String
        sShed = Split(cbShed.Text, "|")
        sSql = " Select lodgement_code from port_lodgement where lodgement_code = '" & sShed(0).Replace("'", "''") & "'"
        Set_Dropdown2(sSql, "port_lodgement", cbShed, "lodgement_code")
    End Sub
    ''' <summary>
    ''' Shows ISOType_Desc and returns ISOType_Code as SelectedValue.
    ''' </summary>
    Private Sub cbISOType_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbISOType.DropDown
        Dim sSql As String = ""
        sSql = " Select ISOType_Desc as Show,ISOType_Code  from ISOType "
        Set_Dropdown(sSql, "ISOType", cbISOType, "Show", "ISOType_Code")
    End Sub
    Private Sub cbISOType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbISOType.KeyDown
        DDLshowlist(cbISOType, e)
    End Sub
    ''' <summary>
    ''' Skipped when nothing is typed or no item is selected. Otherwise the box text becomes the
    ''' selected item's code, which is what btUpdate writes to container_size.
    ''' </summary>
    Private Sub cbISOType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbISOType.Leave
        If cbISOType.Text = "" OrElse cbISOType.SelectedValue Is Nothing Then Exit Sub
        Dim sSql As String = ""
        sSql = " Select ISOType_Code from ISOType where ISOType_Code = '" & cbISOType.SelectedValue.ToString.Replace("'", "''") & "'"
        Set_Dropdown2(sSql, "ISOType", cbISOType, "ISOType_Code")
    End Sub
    ''' <summary>
    ''' Builds container_sizetype for one container from the ISO text passed in and that container's
    ''' stored row. The cbISOType parameter shadows the form's combo inside this function. If
    ''' several rows match, the last one's values are used.
    ''' </summary>
    Private Function ISOTypeSetContSizeType(ByVal cbISOType As String, ByVal Cont As String, ByVal Refno As String) As String
        Dim sContSizeType As String : Dim sHight As String = ""
        Dim sLen As String = "" : Dim Height As String : Dim Len As String : Dim vGrossUnit As String = "" : Dim sContSize As String = ""
        Dim sWeight As String = ""
        sStr = "Select * from baplie_bl_edi where reference_no = '" & Refno.Replace("'", "''") & "' and container_no = '" & Cont.Replace("'", "''") & "'"
        SqlConn = Conn.OpenConnection("") : sSQLrec = Conn.SelectDataset(sStr, "t", SqlConn) : dt = sSQLrec.Tables("t")
        For Each dr In dt.Rows
            sLen = dr.Item("container_length").ToString : sHight = dr.Item("container_height").ToString
            sWeight = dr.Item("container_weight").ToString : sContSize = dr.Item("container_sizetype").ToString
        Next
        Conn.CloseConnection(SqlConn)
        ' With ISO text, height and length all present, the result is length, height and ISO text
        ' joined; for example, length '2', height '5' and ISO 'XX' give '25XX'. A null column
        ' reads as an empty string through ToString.
        If cbISOType <> "" And sHight <> "" And sLen <> "" Then
            Len = ""
            Height = ""
            sContSizeType = ""
            Len = sLen
            Height = sHight
            Return Len & Height & cbISOType
        ElseIf sContSize <> "" Then
            Return Mid(sContSize, 1, 2) & cbISOType
        End If
        ' Empty when no row matched, or when neither length and height nor an old size type is
        ' stored; btUpdate then leaves container_sizetype unchanged.
        Return ""
    End Function
    Private Sub btAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAll.Click
        For i As Integer = 0 To lsUpdate.Items.Count - 1
            lsUpdate.Items.Item(i).Checked = True
        Next
    End Sub
    ''' <summary>
    ''' Also called by the container range Leave handlers to clear every tick before SetCheckCont
    ''' applies the range.
    ''' </summary>
    Private Sub btDeall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDeall.Click
        For i As Integer = 0 To lsUpdate.Items.Count - 1
            lsUpdate.Items.Item(i).Checked = False
        Next
    End Sub
    ''' <summary>
    ''' Shows the description of the selected ISO code in txISOType, re-queried from ISOType, and
    ''' clears it when the combo text is empty.
    ''' </summary>
    Private Sub cbISOType_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbISOType.SelectedValueChanged
        Dim SqlCmd As String = ""
        Dim SqlSet As New DataSet : Dim Table As New DataTable
        If cbISOType.Text <> "" Then
            ' Exits when the selected value is DBNull or converts to an empty string; VB treats
            ' Nothing and "" as equal in this comparison.
            If IsDBNull(cbISOType.SelectedValue) = True Or cbISOType.SelectedValue.ToString = Nothing Then Exit Sub
            SqlCmd = " Select ISOType_Code,ISOType_Desc  from ISOType Where ISOType_Code = '" & cbISOType.SelectedValue.ToString.Replace("'", "''") & "'"
            SqlConn = Conn.OpenConnection("")
            SqlSet = Conn.SelectDataset(SqlCmd, "Type", SqlConn)
            Table = SqlSet.Tables("Type")
            For Each Row As DataRow In Table.Rows
                txISOType.Text = Row.Item("ISOType_Desc").ToString
            Next
            Conn.CloseConnection(SqlConn)
        Else
            txISOType.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Same lookup as cbISOType_SelectedValueChanged, run for selections the user commits.
    ''' </summary>
    Private Sub cbISOType_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbISOType.SelectionChangeCommitted
        Dim SqlCmd As String = ""
        Dim SqlSet As New DataSet : Dim Table As New DataTable
        If cbISOType.Text <> "" Then
            If IsDBNull(cbISOType.SelectedValue) = True Or cbISOType.SelectedValue.ToString = Nothing Then Exit Sub
            SqlCmd = " Select ISOType_Code,ISOType_Desc  from ISOType Where ISOType_Code = '" & cbISOType.SelectedValue.ToString.Replace("'", "''") & "'"
            SqlConn = Conn.OpenConnection("")
            SqlSet = Conn.SelectDataset(SqlCmd, "Type", SqlConn)
            Table = SqlSet.Tables("Type")
            For Each Row As DataRow In Table.Rows
                txISOType.Text = Row.Item("ISOType_Desc").ToString
            Next
            Conn.CloseConnection(SqlConn)
        Else
            txISOType.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Both range combos list the distinct container numbers of the current reference, with the
    ''' number as both text and value.
    ''' </summary>
    Private Sub cbContFirst_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbContFirst.DropDown
        Dim sSql As String = ""
        sSql = " Select distinct container_no from baplie_bl_edi where reference_no = '" & modGParam.sReferenceNo.Replace("'", "''") & "' "
        Set_Dropdown(sSql, "container_nof", cbContFirst, "container_no", "container_no")
    End Sub
    Private Sub cbContFirst_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbContFirst.KeyDown
        DDLshowlist(cbContFirst, e)
    End Sub
    Private Sub cbContLast_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbContLast.DropDown
        Dim sSql As String = ""
        sSql = " Select distinct container_no from baplie_bl_edi where reference_no = '" & modGParam.sReferenceNo.Replace("'", "''") & "' "
        Set_Dropdown(sSql, "container_nof", cbContLast, "container_no", "container_no")
    End Sub
    Private Sub cbContLast_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbContLast.KeyDown
        DDLshowlist(cbContLast, e)
    End Sub
    ''' <summary>
    ''' Once both range ends are filled, leaving either box clears all ticks and re-ticks the range,
    ''' so a range replaces any manual ticks.
    ''' </summary>
    Private Sub cbContLast_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbContLast.Leave
        If Trim(cbContFirst.Text) <> "" And Trim(cbContLast.Text) <> "" Then
            btDeall_Click(sender, e)
            SetCheckCont()
        End If
    End Sub
    Private Sub cbContFirst_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbContFirst.Leave
        If Trim(cbContFirst.Text) <> "" And Trim(cbContLast.Text) <> "" Then
            btDeall_Click(sender, e)
            SetCheckCont()
        End If
    End Sub
    ''' <summary>
    ''' BETWEEN includes both ends and compares text, so first 'A1' and last 'A3' also take in
    ''' 'A10'. If the first end sorts after the last, nothing matches, and because the caller
    ''' cleared all ticks first, the list ends with none ticked.
    ''' </summary>
    Private Sub SetCheckCont()
        sStr = "Select * from baplie_bl_edi where reference_no = '" & modGParam.sReferenceNo.Replace("'", "''") & "' " & _
        "and (container_no between ('" & cbContFirst.Text.Replace("'", "''") & "') and ('" & cbContLast.Text.Replace("'", "''") & "')) order by container_no "
        SqlConn = Conn.OpenConnection("") : sSQLrec = Conn.SelectDataset(sStr, "t", SqlConn) : Conn.CloseConnection(SqlConn) : dt = sSQLrec.Tables("t")
        Dim ContNo As String = ""
        For Each dr In dt.Rows
            ' Column 1 holds the container number; only an exact match is ticked.
            ContNo = dr.Item("container_no").ToString
            ' Each returned container is matched against every list row, so a number listed twice
            ' gets both rows ticked.
            For itemx As Integer = 0 To lsUpdate.Items.Count - 1
                If lsUpdate.Items.Item(itemx).SubItems(1).Text = ContNo Then lsUpdate.Items.Item(itemx).Checked = True
            Next
        Next
    End Sub
    'Sorting
    Private lvwColumnSorter As New ListViewColumnSorter()
    ''' <summary>
    ''' Sorter that lsUpdate_ColumnClick installs. It compares one column's text case-insensitively,
    ''' negates the result for descending, and treats all rows as equal while the order is None.
    ''' </summary>
    Public Class ListViewColumnSorter
        Implements IComparer
        Private ColumnToSort As Integer
        Private OrderOfSort As SortOrder
        Private ObjectCompare As CaseInsensitiveComparer
        Public Sub New()
            ColumnToSort = 0

            OrderOfSort = SortOrder.None

            ObjectCompare = New CaseInsensitiveComparer()
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim compareResult As Integer
            Dim listviewX As ListViewItem
            Dim listviewY As ListViewItem
            listviewX = CType(x, ListViewItem)
            listviewY = CType(y, ListViewItem)
            ' Columns are compared as text, so numbers sort by characters: '10' comes before '9'.
            compareResult = ObjectCompare.Compare(listviewX.SubItems(ColumnToSort).Text, listviewY.SubItems(ColumnToSort).Text)
            If OrderOfSort = SortOrder.Ascending Then
                Return compareResult
            ElseIf OrderOfSort = SortOrder.Descending Then
                Return -compareResult
            Else
                Return 0
            End If
        End Function
        Public Property SortColumn() As Integer
            Set(ByVal Value As Integer)
                ColumnToSort = Value
            End Set
            Get
                Return ColumnToSort
            End Get
        End Property

        Public Property Order() As SortOrder
            Set(ByVal Value As SortOrder)
                OrderOfSort = Value

            End Set
            Get
                Return OrderOfSort
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Clicking the sorted column again flips the order; another column starts ascending. The
    ''' sorter begins at column 0 with order None, so a first click on column 0 reaches Ascending
    ''' through the flip branch, since None is not Ascending.
    ''' </summary>
    Private Sub lsUpdate_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsUpdate.ColumnClick
        ' Assigned here rather than at load, so the list keeps SetGrid's seq_no order until a
        ' header is first clicked.
        lsUpdate.ListViewItemSorter = Me.lvwColumnSorter
        If (e.Column = lvwColumnSorter.SortColumn) Then


            ' Reverse the current sort direction for this column.
            If (lvwColumnSorter.Order = SortOrder.Ascending) Then
                lvwColumnSorter.Order = SortOrder.Descending
            Else
                lvwColumnSorter.Order = SortOrder.Ascending
            End If
        Else

            ' Set the column number that is to be sorted; default to ascending.
            lvwColumnSorter.SortColumn = e.Column
            lvwColumnSorter.Order = SortOrder.Ascending
        End If
        lsUpdate.Sort()
    End Sub
    ''' <summary>
    ''' F3 passes the trimmed text to fromPort through modGParam.sPortcase, shows it modally and
    ''' copies back what modGParam.sPort holds when it closes. sPort is cleared on every key press,
    ''' F3 or not, so the next lookup starts from empty.
    ''' </summary>
    Private Sub txDel_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txDel.KeyDown
        If e.KeyCode = Keys.F3 Then
            modGParam.sPortcase = Trim(txDel.Text)
            My.Forms.fromPort.ShowDialog()
            txDel.Text = modGParam.sPort
        End If
        modGParam.sPort = ""
    End Sub
    ''' <summary>
    ''' Same port lookup as txDel_KeyDown, for the POD box.
    ''' </summary>
    Private Sub txPOD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txPOD.KeyDown
        If e.KeyCode = Keys.F3 Then
            modGParam.sPortcase = Trim(txPOD.Text)
            My.Forms.fromPort.ShowDialog()
            txPOD.Text = modGParam.sPort
        End If
        modGParam.sPort = ""
    End Sub
    ''' <summary>
    ''' Same port lookup as txDel_KeyDown, for the POL box.
    ''' </summary>
    Private Sub txPOL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txPOL.KeyDown
        If e.KeyCode = Keys.F3 Then
            modGParam.sPortcase = Trim(txPOL.Text)
            My.Forms.fromPort.ShowDialog()
            txPOL.Text = modGParam.sPort
        End If
        modGParam.sPort = ""
    End Sub
    ''' <summary>
    ''' The F3 buttons beside POD, POL and the delivery place do what the F3 key does in each box.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        txPOD_KeyDown(txPOD, New System.Windows.Forms.KeyEventArgs(Keys.F3))
    End Sub
    Private Sub Button8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button8.Click
        txPOL_KeyDown(txPOL, New System.Windows.Forms.KeyEventArgs(Keys.F3))
    End Sub
    Private Sub Button9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button9.Click
        txDel_KeyDown(txDel, New System.Windows.Forms.KeyEventArgs(Keys.F3))
    End Sub
    ''' <summary>
    ''' With no current selection the list is simply bound. Otherwise the current item's shown text
    ''' is read through SetCursorDDL, the list is rebound, and that text is searched again, so the
    ''' selection is restored by text rather than by position.
    ''' </summary>
    Private Sub cbContStatus_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbContStatus.DropDown
        Dim sSql As String = ""
        If cbContStatus.Text = "" OrElse cbContStatus.SelectedValue Is Nothing Then
            sSql = " Select STATUS_DESC as Show,STATUS,seq_no  from container_status "
            Set_Dropdown(sSql, "container_status", cbContStatus, "Show", "seq_no")
        Else
            sSql = " Select STATUS_DESC as Show,STATUS,seq_no  from container_status "
            Dim getCur As String = "" : getCur = SetCursorDDL(sSql, "tbl_Port", " Where seq_no = '" & cbContStatus.SelectedValue.ToString.Replace("'", "''") & "'")
            Set_Dropdown(sSql, "container_status", cbContStatus, "Show", "seq_no")
            ' The search start is 1 when there are more than two items and -1 otherwise. The
            ' result is applied only when above 0, so an item at index 0 is never reselected here,
            ' and a miss (-1) leaves the rebound list's own selection.
            Dim didx As Integer = cbContStatus.FindStringExact(getCur, If(cbContStatus.Items.Count > 2, 1, -1))
            If didx > 0 Then
                cbContStatus.SelectedIndex = didx
            End If
        End If
    End Sub
    Private Sub cbContStatus_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbContStatus.KeyDown
        DDLshowlist(cbContStatus, e)
    End Sub
    ''' <summary>
    ''' Copies the chosen status row's seq_no and STATUS into the two text boxes btUpdate writes
    ''' when the status box is ticked; empty combo text clears both.
    ''' </summary>
    Private Sub cbContStatus_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbContStatus.SelectedValueChanged
        Dim SqlCmd As String = ""
        Dim SqlSet As New DataSet : Dim Table As New DataTable
        If cbContStatus.Text <> "" Then
            If IsDBNull(cbContStatus.SelectedValue) = True Or cbContStatus.SelectedValue.ToString = Nothing Then Exit Sub
            SqlCmd = " Select STATUS,seq_no from container_status Where seq_no = '" & cbContStatus.SelectedValue.ToString.Replace("'", "''") & "'"
            SqlConn = Conn.OpenConnection("")
            SqlSet = Conn.SelectDataset(SqlCmd, "container_status", SqlConn)
            Table = SqlSet.Tables("container_status")
            For Each Row As DataRow In Table.Rows
                txStatus_seq.Text = Row.Item("seq_no").ToString
                txCon_status.Text = Row.Item("STATUS").ToString
            Next
            Conn.CloseConnection(SqlConn)
        Else
            txStatus_seq.Text = ""
            txCon_status.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Same lookup for user selections, but it does not clear the boxes when the combo text is
    ''' empty.
    ''' </summary>
    Private Sub cbContStatus_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbContStatus.SelectionChangeCommitted
        Dim SqlCmd As String = ""
        Dim SqlSet As New DataSet : Dim Table As New DataTable
        If IsDBNull(cbContStatus.SelectedValue) = True Or cbContStatus.SelectedValue.ToString = Nothing Then Exit Sub
        SqlCmd = " Select STATUS,seq_no from container_status Where seq_no = '" & cbContStatus.SelectedValue.ToString.Replace("'", "''") & "'"
        SqlConn = Conn.OpenConnection("")
        SqlSet = Conn.SelectDataset(SqlCmd, "container_status", SqlConn)
        Table = SqlSet.Tables("container_status")
        For Each Row As DataRow In Table.Rows
            txStatus_seq.Text = Row.Item("seq_no").ToString
            txCon_status.Text = Row.Item("STATUS").ToString
        Next
        Conn.CloseConnection(SqlConn)
    End Sub
    ''' <summary>
    ''' Appends strWhere to the query and returns the Show column of the first row, or an empty
    ''' string when none match, so the query must select a column named Show. It reuses the shared
    ''' dataset and table fields.
    ''' </summary>
    Private Function SetCursorDDL(ByVal str_sql As String, ByVal table_name As String, ByVal strWhere As String)
        Dim vShow As String = ""
        Dim strsql As String = str_sql & strWhere
        SqlConn = Conn.OpenConnection("") : sSQLrec = Conn.SelectDataset(strsql, table_name, SqlConn) : dt = sSQLrec.Tables(table_name)
        If dt.Rows.Count > 0 Then
            vShow = dt.Rows(0).Item("Show").ToString
        End If
        Conn.CloseConnection(SqlConn)
        Return vShow
    End Function
End Class
