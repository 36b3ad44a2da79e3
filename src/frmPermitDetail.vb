' Edits the permit rows of tship_permit_edi that belong to one reference number and item number,
' which the load handler copies from sReferenceNo and sItemNo. SetGrid lists those rows in
' lsPermit, and picking a row calls SetUI, which fills the edit fields and copies the permit
' number into txPermit_old. btSave then inserts when txPermit_old is empty or updates the row
' keyed by that old number, and clearDatail empties it again so the next save inserts. cbIssue
' offers authorities from tblAuthority as "TaxNo | Name" and cuts the text back to the tax number
' when focus leaves. Each database routine opens and closes its own connection through the shared
' SqlConn.
Imports System.Object
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Public Class frmPermitDetail

    Private Conn As New Cls_connection(StrConn)
    Private Wlog As New Cls_WriteFile   'ทำการประกาศตัวแปรการใช้งาน class Write log
    Private gen As New cls_generate
    ''' <summary>
    ''' Result set of the dropdown helpers, replaced by every helper call.
    ''' </summary>
    Private sSQLrec As New DataSet
    Private sSQLda As New SqlDataAdapter
    Private changes As DataSet
    Private ds As New DataSet
    ''' <summary>
    ''' dt and dr are shared by SetCursorDDL, SetGrid and SetUI, so each call overwrites what the
    ''' last one left.
    ''' </summary>
    Private dt As DataTable
    Private dr As DataRow
    Private AnyData() As String
    Private wItem As ListViewItem
    Private indexUpdate As String = ""
    Private GenXML As New Cls_XMLTemplate

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal, e.g. O'Neil becomes
    ''' O''Neil.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Key codes below 32 are control keys such as Back (8), Enter (13) or Escape (27), and they
    ''' pass False to DropList. Any other key passes True, but only while the list is not already
    ''' open. No value is returned.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As KeyEventArgs)
        Dim cb As ComboBox = cbo
        If e.KeyCode < 32 Then
            DropList(cb, False)
        Else
            If Not cb.DroppedDown Then
                DropList(cb, True)
            End If
        End If
        cb = Nothing
    End Function

    ''' <summary>
    ''' Appends strWhere to the query and returns the "Show" column of the first row, or "" when
    ''' nothing matches. table_name is only the key of the result table inside the dataset.
    ''' </summary>
    Private Function SetCursorDDL(ByVal str_sql As String, ByVal table_name As String, ByVal strWhere As String)
        Dim cursor_text As String = ""
        Dim sSql As String = ""
        sSql = str_sql + strWhere
        SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(sSql, table_name, SqlConn)
        dt = sSQLrec.Tables(table_name)
        If dt.Rows.Count > 0 Then
            cursor_text = dt.Rows.Item(0)("Show").ToString
        End If
        Conn.CloseConnection(SqlConn)
        SetCursorDDL = cursor_text
    End Function
    ''' <summary>
    ''' Binds the combo to the whole result table. Any exception is swallowed, and the connection is
    ''' closed on both paths.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            With cb_name
                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
                .DropDownWidth = 300
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Writes the display_name column of each row into the combo text, so the last row wins. With
    ''' no rows the text stays as typed. Errors are swallowed.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            Dim drCustomer As DataRow
            Dim dtCustomer As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dtCustomer = sSQLrec.Tables(table_name)
            For Each drCustomer In dtCustomer.Rows
                cb_name.Text = drCustomer(display_name).ToString
            Next

            With cb_name
                .ValueMember = display_name
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    ''' <summary>
    ''' Works like Set_Dropdown2 but also copies value_name into txt_name. With several rows, both
    ''' controls end up with the last row's values.
    ''' </summary>
    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal txt_name As TextBox, ByVal value_name As String)
        Try
            Dim drCustomer As DataRow
            Dim dtCustomer As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dtCustomer = sSQLrec.Tables(table_name)
            For Each drCustomer In dtCustomer.Rows
                cb_name.Text = drCustomer(display_name).ToString
                txt_name.Text = drCustomer(value_name).ToString
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub

    Private Sub btSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSave.Click
        ' The checks run in a fixed order and stop at the first empty field, moving focus to it
        ' after the message.
        If Trim(txPermit.Text) = "" Then
            MsgBox("กรุณาป้อน Permit No ก่อนทำการบันึกช้อมูล")
            txPermit.Select()
            Exit Sub
        End If
        If Trim(dtpIssue.Text) = "" Then
            MsgBox("กรุณาป้อน Issue Date ก่อนทำการบันึกช้อมูล")
            dtpIssue.Select()
            Exit Sub
        End If
        If Trim(cbIssue.Text) = "" Then
            MsgBox("กรุณาป้อน Issue Authority ก่อนทำการบันึกช้อมูล")
            cbIssue.Select()
            Exit Sub
        End If

        Dim sSql As String = ""
        Dim val As Boolean = False
        SqlConn = Conn.OpenConnection(StrConn)
        Try
            ' An empty txPermit_old means no existing row was loaded, either because clearDatail
            ' ran or because no list row was picked, so a new row is inserted.
            If Trim(txPermit_old.Text) = "" Then
                ' The date is written with the invariant culture and the time forced to midnight,
                ' e.g. 5 March 2024 becomes '2024-03-05 00:00:00', so the user's locale calendar
                ' and separators cannot change the literal. New rows get LastEntry 'N' and
                ' active_status '1'.
                sSql = "Insert INTO tship_permit_edi(ReferenceNo,ItemNo,PermitNo,IssueDate,PermitIssueAuthority,LastEntry,last_user,last_update,active_status)values" & _
                                           "('" & SqlText(txRefno.Text) & "','" & SqlText(txItem.Text) & "','" & SqlText(txPermit.Text) & "','" & dtpIssue.Value.ToString("yyyy-MM-dd 00:00:00", System.Globalization.CultureInfo.InvariantCulture) & "','" & _
                                           SqlText(cbIssue.Text) & "','N','" & SqlText(sLoginUser) & "',getdate(),'1')"
                val = Conn.Update_Insert_Delete_Data(sSql, SqlConn)
                If val = True Then
                    MsgBox("Update Permit Detail Completed")
                End If
            Else
                sSql = "Update tship_permit_edi Set PermitNo = '" & SqlText(txPermit.Text) & "'," & _
                        "IssueDate = '" & dtpIssue.Value.ToString("yyyy-MM-dd 00:00:00", System.Globalization.CultureInfo.InvariantCulture) & "'," & _
                        "PermitIssueAuthority = '" & SqlText(cbIssue.Text) & "'," & _
                        "last_user = '" & SqlText(sLoginUser) & "'," & _
                        "last_update = getdate()"
                ' The row is found by the old permit number, so the permit number itself can be
                ' renamed by the SET above.
                sSql = sSql & " where ReferenceNo = '" & SqlText(txRefno.Text) & "' and ItemNo = '" & SqlText(txItem.Text) & "' and PermitNo = '" & SqlText(txPermit_old.Text) & "'"
                val = Conn.Update_Insert_Delete_Data(sSql, SqlConn)
                If val = True Then
                    MsgBox("Update Permit Detail Completed")
                End If

            End If
            ' The connection is closed before SetGrid, which opens its own.
            Conn.CloseConnection(SqlConn)
            'update Permit
            SetGrid()
        Catch ex As Exception
            ' Any exception, including one from SetGrid, ends up here.
            MsgBox("Update Permit Detail Failed")
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub

    Private Sub frmPermitDetail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FocusOnDropDown(Me)
        ' txRefno and txItem must be set before SetGrid, because its query reads them.
        txRefno.Text = sReferenceNo
        txItem.Text = sItemNo
        SetGrid()
        clearDatail()
    End Sub

    ''' <summary>
    ''' With empty text the full authority list is bound. Otherwise the typed tax number is looked
    ''' up to get its "TaxNo | Name" text, the list is rebound, and the matching entry is selected.
    ''' </summary>
    Private Sub cbIssue_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbIssue.DropDown
        Dim sSql As String = ""
        Dim indexSelect As Integer
        If cbIssue.Text = "" Then
            sSql = " Select AuthorityTaxNo+' | '+AuthorityName as Show,AuthorityTaxNo  from tblAuthority "
            Set_Dropdown(sSql, "tblAuthority", cbIssue, "Show", "AuthorityTaxNo")
        Else
            sSql = " Select AuthorityTaxNo+' | '+AuthorityName  as Show,AuthorityTaxNo  from tblAuthority "
            Dim cursor As String = ""
            cursor = SetCursorDDL(sSql, "Authority", " Where AuthorityTaxNo = '" & SqlText(cbIssue.Text) & "'")
            Set_Dropdown(sSql, "tblAuthority", cbIssue, "Show", "AuthorityTaxNo")
            ' The search starts after index 1 when there are more than two items, and from the
            ' start otherwise. Only an index above 0 is applied, so the first item is never
            ' selected here. E.g. typed "123" gives cursor "123 | Name", and the item with exactly
            ' that text is selected.
            indexSelect = cbIssue.FindStringExact(cursor, If(cbIssue.Items.Count > 2, 1, -1))
            If indexSelect > 0 Then
                cbIssue.SelectedIndex = indexSelect
            End If
        End If

    End Sub

    Private Sub cbIssue_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbIssue.KeyDown
        DDLshowlist(cbIssue, e)
    End Sub

    ''' <summary>
    ''' "123 | Name" splits into "123 " and " Name", and only the first part is queried. SQL Server
    ''' equality ignores the trailing space. On a match, Set_Dropdown2 replaces the text with the
    ''' bare tax number. Text with no match is left unchanged.
    ''' </summary>
    Private Sub cbIssue_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbIssue.Leave
        Dim sSql As String = ""
        If cbIssue.Text <> "" Then
            Dim ary_data() As String
            ary_data = Split(cbIssue.Text, "|")
            sSql = " Select AuthorityTaxNo from tblAuthority where AuthorityTaxNo = '" & SqlText(ary_data(0)) & "'"
            Set_Dropdown2(sSql, "tblAuthority", cbIssue, "AuthorityTaxNo")
        End If
    End Sub

    ''' <summary>
    ''' Repeats the Leave lookup, so leaving the combo can run the same query twice.
    ''' </summary>
    Private Sub cbIssue_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbIssue.LostFocus
        Dim sSql As String = ""
        If cbIssue.Text <> "" Then
            Dim ary_data() As String
            ary_data = Split(cbIssue.Text, "|")
            sSql = " Select AuthorityTaxNo from tblAuthority where AuthorityTaxNo = '" & SqlText(ary_data(0)) & "'"
            Set_Dropdown2(sSql, "tblAuthority", cbIssue, "AuthorityTaxNo")
        End If
    End Sub

    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        clearDatail()
    End Sub

    ''' <summary>
    ''' Emptying txPermit_old is what switches the next save from update to insert.
    ''' </summary>
    Private Sub clearDatail()
        txPermit.Text = ""
        txPermit_old.Text = ""
        dtpIssue.Value = Today
        cbIssue.SelectedValue = ""
        cbIssue.Text = ""
    End Sub

    ''' <summary>
    ''' Rebuilds lsPermit from the database. Sub-item 0 is left blank and the permit number sits at
    ''' sub-item 1, the position both list handlers read.
    ''' </summary>
    Private Sub SetGrid()
        Dim sSql As String = ""
        SqlConn = Conn.OpenConnection(StrConn)
        Try
            sSql = "Select * from tship_permit_edi where ReferenceNo = '" & SqlText(txRefno.Text) & "' and ItemNo = '" & SqlText(txItem.Text) & "'"
            ds = Conn.SelectDataset(sSql, "Permit", SqlConn)
            dt = ds.Tables("Permit")
            Dim PermitNo As String = ""
            Dim PermitIssueDate As String = ""
            Dim PermitIssueAuthority As String = ""
            lsPermit.Items.Clear()
            For Each dr In dt.Rows
                PermitNo = dr.Item("PermitNo").ToString
                ' CDate parses the stored value with the current culture before it is reformatted
                ' as dd/MM/yyyy. A failure on one row shows the message and skips the remaining
                ' rows.
                PermitIssueDate = CDate(dr.Item("IssueDate").ToString).ToString("dd/MM/yyyy")
                PermitIssueAuthority = dr.Item("PermitIssueAuthority").ToString
                AnyData = New String() {"", PermitNo, PermitIssueDate, PermitIssueAuthority}
                wItem = New ListViewItem(AnyData)
                lsPermit.Items.Add(wItem)
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Conn.CloseConnection(SqlConn)
    End Sub

    ''' <summary>
    ''' Loads one permit into the edit fields. With no matching row the fields keep their values,
    ''' and errors are ignored.
    ''' </summary>
    Private Sub SetUI(ByVal permit As String)
        Dim sSql As String = ""
        SqlConn = Conn.OpenConnection(StrConn)
        Try
            sSql = "Select * from tship_permit_edi where ReferenceNo = '" & SqlText(txRefno.Text) & "' and ItemNo = '" & SqlText(txItem.Text) & "' and PermitNo = '" & SqlText(permit) & "'"
            ds = Conn.SelectDataset(sSql, "Permit", SqlConn)
            dt = ds.Tables("Permit")
            'set ui
            For Each dr In dt.Rows
                txPermit.Text = dr.Item("PermitNo").ToString
                ' This copy marks the record as existing, so btSave takes the update path keyed by
                ' this number.
                txPermit_old.Text = dr.Item("PermitNo").ToString
                dtpIssue.Value = CDate(dr.Item("IssueDate").ToString)
                cbIssue.Text = dr.Item("PermitIssueAuthority").ToString
            Next
        Catch ex As Exception

        End Try
        Conn.CloseConnection(SqlConn)
    End Sub

    ''' <summary>
    ''' Only the first selected item is used. Clicking empty space with nothing selected does
    ''' nothing.
    ''' </summary>
    Private Sub lsPermit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsPermit.Click
        If Me.lsPermit.SelectedItems.Count > 0 Then SetUI(Me.lsPermit.SelectedItems(0).SubItems(1).Text)
    End Sub

    Private Sub lsPermit_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lsPermit.ItemSelectionChanged
        ' This event also fires when an item is deselected, and SetUI then loads that item.
        SetUI(Me.lsPermit.Items(e.ItemIndex).SubItems(1).Text)
    End Sub

    Private Sub btDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDel.Click
        If txPermit.Text = "" Then
            MsgBox("กรุณาเลือก Permit No ก่อนทำการ Delete ข้อมูล")
            Exit Sub
        End If
        If MessageBox.Show("คุณต้องการจะลบข้อมูล Permit No = " & txPermit.Text & " ใช่หรือไม่ ?[Yes/No]", "Warning!!!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then

            Dim sSql As String = ""
            Dim val As Boolean = False
            SqlConn = Conn.OpenConnection(StrConn)
            Try
                ' The delete uses the permit number currently in txPermit, not txPermit_old.
                sSql = "Delete From tship_permit_edi where ReferenceNo = '" & SqlText(txRefno.Text) & "' and ItemNo = '" & SqlText(txItem.Text) & "' and PermitNo = '" & SqlText(txPermit.Text) & "'"
                val = Conn.Update_Insert_Delete_Data(sSql, SqlConn)
                If val = True Then
                    MsgBox("Delete Permit No = " & txPermit.Text & " Completed")
                End If
            Catch ex As Exception

            End Try
            ' The grid is refreshed and the fields are cleared whether or not the delete
            ' succeeded.
            Conn.CloseConnection(SqlConn)
            'update Permit
            SetGrid()
            clearDatail()
            Exit Sub
        End If

    End Sub
End Class
