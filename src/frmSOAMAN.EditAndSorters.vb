' Edits and audits a shipping-manifest record, fills the ship-agent and company tax-ID combo
' boxes, and provides two column comparers for ListView sorting. The edit handler reads the stored
' mman_edi row, writes one tblLogEditField row for each changed field, and then overwrites the
' whole row from the form controls. Each pair of tax-ID combos follows the same cycle: DropDown
' fills the list, KeyDown passes keys to DDLshowlist, and selection or focus loss looks up the
' agent name and branch. Every database step here shares the form-level SqlConn field and opens
' and closes it around its own work.
Imports System
Imports System.Drawing.Imaging
Imports Microsoft.Office.Interop
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared


Partial Public Class frmSOAMAN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a quoted SQL literal; for example
    ''' O'Neil becomes O''Neil. All user text written to SQL in this class passes through it.
    ''' </summary>
    Private Shared Function SqlStr(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Audits and saves an edit in three phases. It reads the current row by reference number, logs
    ''' each field whose value differs from the matching control, and then updates every editable
    ''' column. The controls are locked afterwards whether the save succeeded, failed or threw.
    ''' </summary>
    Private Sub btSEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSEdit.Click
        Dim cn As Boolean = False
        Dim old_ctrn As String = ""
        Dim old_callsign As String = ""
        Dim old_voyage As String = ""
        Dim old_usr As String = ""
        Dim old_shipid As String = ""
        Dim old_taxno As String = ""
        Dim old_shipBranch As String = ""
        Dim old_ComBranch As String = ""

        ' Starts as the default Date and keeps it when the row is missing or its arrival_date is
        ' NULL.
        Dim old_berth As Date
        Dim old_pod As String = ""
        Dim sql As String
        Dim sql_upd As String
        Try
            ' Assigns the shared SqlConn field. Both the success path and the Catch close it, so
            ' every later query in this handler runs on this one connection.
            SqlConn = Conn.OpenConnection("")

            sql = "Select * from mman_edi Where reference_no = '" & SqlStr(txRefNo.Text) & "'"
            ds = Conn.SelectDataset(sql, "Edit", SqlConn)
            dt = ds.Tables("Edit")

            ' If the reference number matches several rows, the values from the last row win. If
            ' it matches none, every old_* string stays empty.
            For Each dr In dt.Rows
                old_ctrn = dr.Item("received_ctrn_no").ToString()
                old_callsign = dr.Item("callsign").ToString()
                old_voyage = dr.Item("voyage").ToString()
                old_usr = dr.Item("edi_user_id").ToString()
                old_shipid = dr.Item("shipagent_tax_id").ToString()
                old_taxno = dr.Item("company_tax_no").ToString()
                old_shipBranch = dr.Item("shipagent_branch").ToString()
                old_ComBranch = dr.Item("company_branch").ToString()
                ' The stored date is turned into text and then converted back to a Date using the
                ' current culture. A NULL date leaves old_berth at its default value.
                If Not IsDBNull(dr.Item("arrival_date")) Then old_berth = dr.Item("arrival_date").ToString()
                old_pod = dr.Item("port_of_discharge").ToString()
            Next

            Dim lgs As String = ""
            Dim fields As String = ""


            ' Each block below follows one rule. An empty old value is never logged, even when the
            ' control now holds text. An unchanged value is skipped. Otherwise one log row records
            ' the field label, the old text and the new text, stamped with the login user and the
            ' server's getdate().
            If old_ctrn = "" Then
            ElseIf old_ctrn = txRCVNo.Text Then
            Else
                fields = "Receive Control No"
                ' The field label is a fixed literal and is not escaped. Only the user-supplied
                ' parts go through SqlStr.
                lgs = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                lgs += "VALUES('SAOPER','" & SqlStr(txRefNo.Text) & "','" & fields & "','" & SqlStr(old_ctrn) & "','" & SqlStr(txRCVNo.Text) & "','" & SqlStr(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(lgs, SqlConn)
            End If

            If old_callsign = "" Then
            ElseIf old_callsign = txCallsign.Text Then
            Else
                fields = "Callsign"
                lgs = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                lgs += "VALUES('SAOPER','" & SqlStr(txRefNo.Text) & "','" & fields & "','" & SqlStr(old_callsign) & "','" & SqlStr(txCallsign.Text) & "','" & SqlStr(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(lgs, SqlConn)
            End If

            If old_voyage = "" Then
            ElseIf old_voyage = txVoy.Text Then
            Else
                fields = "Voyage"
                lgs = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                lgs += "VALUES('SAOPER','" & SqlStr(txRefNo.Text) & "','" & fields & "','" & SqlStr(old_voyage) & "','" & SqlStr(txVoy.Text) & "','" & SqlStr(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(lgs, SqlConn)
            End If

            If old_usr = "" Then
            ElseIf old_usr = txUserId.Text Then
            Else
                fields = "XML User Id"
                lgs = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                lgs += "VALUES('SAOPER','" & SqlStr(txRefNo.Text) & "','" & fields & "','" & SqlStr(old_usr) & "','" & SqlStr(txUserId.Text) & "','" & SqlStr(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(lgs, SqlConn)
            End If

            If old_shipid = "" Then
            ElseIf old_shipid = txShipId.Text Then
            Else
                fields = "Ship Agent Tax ID"
                lgs = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                lgs += "VALUES('SAOPER','" & SqlStr(txRefNo.Text) & "','" & fields & "','" & SqlStr(old_shipid) & "','" & SqlStr(txShipId.Text) & "','" & SqlStr(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(lgs, SqlConn)
            End If

            If old_shipBranch = "" Then
            ElseIf old_shipBranch = txShipBranch.Text Then
            Else
                fields = "Ship Agent Branch"
                lgs = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                lgs += "VALUES('SAOPER','" & SqlStr(txRefNo.Text) & "','" & fields & "','" & SqlStr(old_shipBranch) & "','" & SqlStr(txShipBranch.Text) & "','" & SqlStr(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(lgs, SqlConn)
            End If

            If old_taxno = "" Then
            ElseIf old_taxno = txComTaxNo.Text Then
            Else
                fields = "Company Tax No"
                lgs = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                lgs += "VALUES('SAOPER','" & SqlStr(txRefNo.Text) & "','" & fields & "','" & SqlStr(old_taxno) & "','" & SqlStr(txComTaxNo.Text) & "','" & SqlStr(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(lgs, SqlConn)
            End If

            If old_ComBranch = "" Then
            ElseIf old_ComBranch = txComBranch.Text Then
            Else
                fields = "Company Branch"
                lgs = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                lgs += "VALUES('SAOPER','" & SqlStr(txRefNo.Text) & "','" & fields & "','" & SqlStr(old_ComBranch) & "','" & SqlStr(txComBranch.Text) & "','" & SqlStr(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(lgs, SqlConn)
            End If

            If old_pod = "" Then
            ElseIf old_pod = txPOD.Text Then
            Else
                fields = "POD/POL"
                lgs = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                lgs += "VALUES('SAOPER','" & SqlStr(txRefNo.Text) & "','" & fields & "','" & SqlStr(old_pod) & "','" & SqlStr(txPOD.Text) & "','" & SqlStr(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(lgs, SqlConn)
            End If

            ' The stored Date is compared with the picker value, including the time part. A row
            ' with a NULL or missing date still holds the default Date, which the picker cannot
            ' show, so that case always writes a Berth Date log row.
            If old_berth = dtpArrival.Value Then
            Else
                fields = "Berth Date"
                lgs = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                ' The old value is written in the current culture's default Date format and the
                ' new one as the picker's displayed text, so the two columns may use different
                ' formats.
                lgs += "VALUES('SAOPER','" & SqlStr(txRefNo.Text) & "','" & fields & "','" & old_berth.ToString() & "','" & dtpArrival.Text & "','" & SqlStr(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(lgs, SqlConn)
            End If

            ' Writes all eleven columns from the controls whether or not they changed. The log
            ' rows above are already inserted before this runs, so they remain even if the update
            ' reports failure.
            sql_upd = "Update mman_edi Set " & _
                        "received_ctrn_no = '" & SqlStr(txRCVNo.Text) & "'," & _
                        "company_tax_no = '" & SqlStr(txComTaxNo.Text) & "'," & _
                        "company_branch = '" & SqlStr(txComBranch.Text) & "'," & _
                        "arrival_date = '" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'," & _
                        "shipagent_tax_id = '" & SqlStr(txShipId.Text) & "'" & _
                          ",shipagent_branch = '" & SqlStr(txShipBranch.Text) & "'" & _
                          ",edi_user_id = '" & SqlStr(txUserId.Text) & "'" & _
                        ",callsign = '" & SqlStr(txCallsign.Text) & "'" & _
                          ",voyage = '" & SqlStr(txVoy.Text) & "'" & _
                        ",port_of_discharge = '" & SqlStr(txPOD.Text) & "'"

            sql_upd += " Where reference_no = '" & SqlStr(txRefNo.Text) & "'"


            ' The Boolean returned by the helper decides which message is shown. The connection is
            ' closed in either case.
            cn = Conn.Update_Insert_Delete_Data(sql_upd, SqlConn)
            If cn = True Then
                MsgBox("Save Edit Success")
            Else
                MsgBox("Save Edit Unsuccess")
            End If
            Conn.CloseConnection(SqlConn)

        Catch ex As Exception
            ' Shows the full exception text, including the stack trace, and still closes the
            ' shared connection.
            MsgBox("Save Edit Error : " & ex.ToString)
            Conn.CloseConnection(SqlConn)
        End Try

        ' Runs after the Try block whatever the outcome, so the user must turn on edit mode again
        ' before the next save.
        txRCVNo.ReadOnly = True
        txCallsign.Enabled = False
        txVoy.Enabled = False
        txUserId.Enabled = False
        txShipId.Enabled = False
        txComTaxNo.Enabled = False
        txPOD.Enabled = False
        dtpArrival.Enabled = False
        btSEdit.Enabled = False
    End Sub

#Region "GetDropdown"

    ''' <summary>
    ''' With empty text, loads every ship agent that has a tax ID, showing the name and holding
    ''' tax_id as the value. With text present, it first gets the display string for that tax ID
    ''' from SetCursorDDL, reloads the list, and reselects the matching entry.
    ''' </summary>
    Private Sub txShipId_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles txShipId.DropDown
        Dim sql As String = ""
        If txShipId.Text = "" Then
            sql = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            Set_Dropdown(sql, "shipagent", txShipId, "Show", "tax_id")
        Else
            sql = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            Dim sh As String = ""
            sh = SetCursorDDL(sql, "shipagent_", " and tax_id = '" & SqlStr(txShipId.Text) & "'")
            Set_Dropdown(sql, "shipagent", txShipId, "Show", "tax_id")
            ' When there are more than two items the search starts after index 1; otherwise -1
            ' makes it search from the top. FindStringExact wraps around, and the index > 0 test
            ' below means a match at index 0 is never selected.
            Dim index As Integer = txShipId.FindStringExact(sh, If(txShipId.Items.Count > 2, 1, -1))
            If index > 0 Then
                txShipId.SelectedIndex = index
            End If
        End If
    End Sub

#End Region

#Region "CheckShowlist"

    ''' <summary>
    ''' All key handling for this combo goes to the shared DDLshowlist helper.
    ''' </summary>
    Private Sub txShipId_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txShipId.KeyDown
        DDLshowlist(txShipId, e)
    End Sub

#End Region

#Region "showlist#2 //Class"
    ''' <summary>
    ''' On leaving the combo with text present and a real selected value, the list is reloaded for
    ''' just that tax_id through Set_Dropdown2. Clearing the text also clears the agent name box.
    ''' </summary>
    Private Sub txShipId_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txShipId.LostFocus
        Dim sq As String = ""
        If txShipId.Text <> "" Then
            ' Checks for Nothing first so the ToString call does not run on an empty selection.
            ' OrElse stops at the first true test.
            If txShipId.SelectedValue Is Nothing OrElse IsDBNull(txShipId.SelectedValue) OrElse txShipId.SelectedValue.ToString = Nothing Then
            Else
                sq = " Select tax_id from shipagent where tax_id = '" & SqlStr(txShipId.SelectedValue.ToString) & "'"
                Set_Dropdown2(sq, "shipagent", txShipId, "tax_id")
            End If
        Else
            txShipName.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Fills the agent name and branch from the selected tax ID. SelectedValueChanged also fires
    ''' when the value is set by code, such as when the list is reloaded, so this can query the
    ''' database several times during one dropdown cycle.
    ''' </summary>
    Private Sub txShipId_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txShipId.SelectedValueChanged
        Dim sql As String = ""
        Dim dsx As New DataSet
        Dim dtx As New DataTable
        If txShipId.Text <> "" Then
            If txShipId.SelectedValue Is Nothing OrElse IsDBNull(txShipId.SelectedValue) OrElse txShipId.SelectedValue.ToString = Nothing Then

            Else
                sql = " Select shipagent_code,shipagent_name ,shipagent_branch  from shipagent Where tax_id = '" & SqlStr(txShipId.SelectedValue.ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                dsx = Conn.SelectDataset(sql, "Type", SqlConn)
                dtx = dsx.Tables("Type")
                ' If several agents share the tax ID, the last row's name and branch remain. With
                ' no rows the two boxes keep their previous text.
                For Each drx As Object In dtx.Rows
                    txShipName.Text = drx("shipagent_name").ToString
                    txShipBranch.Text = drx("shipagent_branch").ToString
                Next
                Conn.CloseConnection(SqlConn)
            End If


        End If
    End Sub

    ''' <summary>
    ''' Does the same lookup as the SelectedValueChanged handler. This event fires only when the
    ''' user commits a choice from the list, not when code changes the selection.
    ''' </summary>
    Private Sub txShipId_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles txShipId.SelectionChangeCommitted
        Dim sql As String = ""
        Dim dsx As New DataSet
        Dim dtx As New DataTable
        If txShipId.Text <> "" Then
            ' Or evaluates both sides, so ToString runs even when the first test is already true.
            If IsDBNull(txShipId.SelectedValue) Or txShipId.SelectedValue.ToString = Nothing Then

            Else
                sql = " Select shipagent_code,shipagent_name ,shipagent_branch  from shipagent Where tax_id = '" & SqlStr(txShipId.SelectedValue.ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                dsx = Conn.SelectDataset(sql, "Type", SqlConn)
                dtx = dsx.Tables("Type")
                For Each drx As Object In dtx.Rows
                    txShipName.Text = drx("shipagent_name").ToString
                    txShipBranch.Text = drx("shipagent_branch").ToString
                Next
                Conn.CloseConnection(SqlConn)
            End If


        End If
    End Sub

#End Region

#Region "GetDropdown"

    ''' <summary>
    ''' The company tax-ID combo is filled from the same shipagent table and follows the same rules
    ''' as the ship-agent combo above, including the start-index search and the index &gt; 0 test.
    ''' </summary>
    Private Sub txComTaxNo_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles txComTaxNo.DropDown
        Dim sql As String = ""
        If txComTaxNo.Text = "" Then
            sql = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            Set_Dropdown(sql, "shipagent", txComTaxNo, "Show", "tax_id")
        Else
            sql = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            Dim sh As String = ""
            sh = SetCursorDDL(sql, "shipagent_", " and tax_id = '" & SqlStr(txComTaxNo.Text) & "'")
            Set_Dropdown(sql, "shipagent", txComTaxNo, "Show", "tax_id")
            Dim index As Integer = txComTaxNo.FindStringExact(sh, If(txComTaxNo.Items.Count > 2, 1, -1))
            If index > 0 Then
                txComTaxNo.SelectedIndex = index
            End If
        End If
    End Sub

#End Region

#Region "CheckShowlist"

    ''' <summary>
    ''' Key handling goes to the same DDLshowlist helper as the ship-agent combo.
    ''' </summary>
    Private Sub txComTaxNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txComTaxNo.KeyDown
        DDLshowlist(txComTaxNo, e)
    End Sub

#End Region

#Region "showlist#2 //Class"
    ''' <summary>
    ''' Reloads the list for the chosen tax ID when focus leaves the combo. Empty text clears the
    ''' company name box.
    ''' </summary>
    Private Sub txComTaxNo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txComTaxNo.LostFocus
        Dim sq As String = ""
        If txComTaxNo.Text <> "" Then
            If txComTaxNo.SelectedValue Is Nothing OrElse IsDBNull(txComTaxNo.SelectedValue) OrElse txComTaxNo.SelectedValue.ToString = Nothing Then
            Else
                sq = " Select tax_id from shipagent where tax_id = '" & SqlStr(txComTaxNo.SelectedValue.ToString) & "'"
                Set_Dropdown2(sq, "shipagent", txComTaxNo, "tax_id")
            End If
        Else
            txComName.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Copies the matched agent's name and branch into the company name and branch boxes. It runs
    ''' for programmatic selection changes as well as user ones.
    ''' </summary>
    Private Sub txComTaxNo_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txComTaxNo.SelectedValueChanged
        Dim sql As String = ""
        Dim dsx As New DataSet
        Dim dtx As New DataTable
        If txComTaxNo.Text <> "" Then
            If txComTaxNo.SelectedValue Is Nothing OrElse IsDBNull(txComTaxNo.SelectedValue) OrElse txComTaxNo.SelectedValue.ToString = Nothing Then

            Else
                sql = " Select shipagent_code,shipagent_name ,shipagent_branch  from shipagent Where tax_id = '" & SqlStr(txComTaxNo.SelectedValue.ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                dsx = Conn.SelectDataset(sql, "Type", SqlConn)
                dtx = dsx.Tables("Type")
                ' With several matching rows the last one wins. With none, both boxes are left
                ' unchanged.
                For Each drx As Object In dtx.Rows
                    txComName.Text = drx("shipagent_name").ToString
                    txComBranch.Text = drx("shipagent_branch").ToString
                Next
                Conn.CloseConnection(SqlConn)
            End If


        End If
    End Sub

    ''' <summary>
    ''' Runs only on a user-committed choice and repeats the company lookup above.
    ''' </summary>
    Private Sub txComTaxNo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles txComTaxNo.SelectionChangeCommitted
        Dim sql As String = ""
        Dim dsx As New DataSet
        Dim dtx As New DataTable
        If txComTaxNo.Text <> "" Then
            If IsDBNull(txComTaxNo.SelectedValue) Or txComTaxNo.SelectedValue.ToString = Nothing Then

            Else
                sql = " Select shipagent_code,shipagent_name ,shipagent_branch  from shipagent Where tax_id = '" & SqlStr(txComTaxNo.SelectedValue.ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                dsx = Conn.SelectDataset(sql, "Type", SqlConn)
                dtx = dsx.Tables("Type")
                For Each drx As Object In dtx.Rows
                    txComName.Text = drx("shipagent_name").ToString
                    txComBranch.Text = drx("shipagent_branch").ToString
                Next
                Conn.CloseConnection(SqlConn)
            End If


        End If
    End Sub

#End Region

    ''' <summary>
    ''' Opens frmChg1's default instance as a modal dialog. The call blocks until that form closes.
    ''' </summary>
    Private Sub btAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        My.Forms.frmChg1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Reformats the entry with gen.FormatNumber using argument "3". If that throws, a message
    ''' saying only numbers may be entered is shown and SelectAgain is called on the box. Empty text
    ''' is left alone.
    ''' </summary>
    Private Sub txNOHbl_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txNOHbl.Leave
        If txNOHbl.Text <> "" Then
            Try
                txNOHbl.Text = gen.FormatNumber(txNOHbl.Text, "3")
            Catch ex As Exception
                MsgBox("ป้อนได้เฉพาะตัวเลขเท่านั้น")
                SelectAgain(txNOHbl)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Applies the same numeric formatting and error handling to the container count box.
    ''' </summary>
    Private Sub txNOCont_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txNOCont.Leave
        If txNOCont.Text <> "" Then
            Try
                txNOCont.Text = gen.FormatNumber(txNOCont.Text, "3")
            Catch ex As Exception
                MsgBox("ป้อนได้เฉพาะตัวเลขเท่านั้น")
                SelectAgain(txNOCont)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Removes mman_edi rows where both the ship-agent code and the reference number are empty or
    ''' NULL. A row with either value present is kept. The method uses the shared connection field
    ''' and opens and closes it itself.
    ''' </summary>
    Sub DeleteSpaceRecord()
        SqlConn = Conn.OpenConnection("")
        Dim sql As String = "Delete From mman_edi Where (shipagent_code = '' or shipagent_code is null)" + _
        " and (reference_no = '' or reference_no is null) "
        Conn.Update_Insert_Delete_Data(sql, SqlConn)
        Conn.CloseConnection(SqlConn)
    End Sub

    ''' <summary>
    ''' Sorts ListView rows by the text of one column, always ascending. The parameterless
    ''' constructor uses the first column.
    ''' </summary>
    Class ListViewItemComparer
        Implements IComparer
        Private col As Integer

        Public Sub New()
            col = 0
        End Sub
        Public Sub New(ByVal column As Integer)
            col = column
        End Sub
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim returnVal As Integer = -1
            ' String.Compare here is culture-aware and case-sensitive, so "10" sorts before "9". A
            ' column index past the row's subitems throws and is not caught.
            returnVal = [String].Compare(DirectCast(x, ListViewItem).SubItems(col).Text, DirectCast(y, ListViewItem).SubItems(col).Text)
            Return returnVal
        End Function
    End Class


    ' Implements the manual sorting of items by columns.   
    Class ListViewColumnSorter
        Implements IComparer
        ' Specifies the column to be sorted  
        Private ColumnToSort As Integer
        ' Specifies the order in which to sort (i.e. 'Ascending').  
        Private OrderOfSort As SortOrder
        ' Case insensitive comparer object  
        Private ObjectCompare As CaseInsensitiveComparer
        ' Class constructor. Initializes various elements  
        Public Sub New()
            ' Initialize the column to '0'.  
            ColumnToSort = 0
            ' Initialize the sort order to 'none'.  
            OrderOfSort = SortOrder.None
            ' Initialize the CaseInsensitiveComparer object.  
            ObjectCompare = New CaseInsensitiveComparer()
        End Sub

        ' This method is inherited from the IComparer interface.   
        ' It compares the two objects passed, numerically when both
        ' values are numbers and otherwise case insensitively.  
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            ' The sign is flipped for Descending. SortOrder.None returns 0 for every pair, so no
            ' order is imposed. For example, with Ascending, "5" sorts before "abc" and "9" before
            ' "10". With Descending, "abc" comes first and "10" precedes "9".
            Dim compareResult As Integer
            Dim itemX As System.Windows.Forms.ListViewItem
            Dim itemY As System.Windows.Forms.ListViewItem
            Dim dItemX, dItemY As Decimal
            dItemX = 0

            ' Cast the objects to be compared to ListViewItem objects  
            itemX = CType(x, System.Windows.Forms.ListViewItem)
            itemY = CType(y, System.Windows.Forms.ListViewItem)

            ' compareResult defaults to 0. If anything in this block throws, such as a SortColumn
            ' past a row's subitems, the exception is swallowed and the pair counts as equal.
            Try
                ' Two numbers are compared numerically, so "9" comes before "10". A number always
                ' sorts before text, and two texts are compared as strings.
                Dim xIsNum As Boolean = Decimal.TryParse(itemX.SubItems(ColumnToSort).Text, dItemX)
                ' TryParse uses the current culture, so grouping separators and decimal marks are
                ' read the way the user's locale writes them. Text that fails to parse is treated
                ' as non-numeric.
                Dim yIsNum As Boolean = Decimal.TryParse(itemY.SubItems(ColumnToSort).Text, dItemY)
                If xIsNum AndAlso yIsNum Then
                    compareResult = Decimal.Compare(dItemX, dItemY)
                ElseIf xIsNum Then
                    compareResult = -1
                ElseIf yIsNum Then
                    compareResult = 1
                Else
                    ' Two non-numeric values are compared case-insensitively, so "apple" and
                    ' "Apple" count as equal.
                    compareResult = ObjectCompare.Compare(itemX.SubItems(ColumnToSort).Text, itemY.SubItems(ColumnToSort).Text)
                End If
            Catch ex As Exception
            End Try
            ' Calculate correct return value based on object comparison  
            If (OrderOfSort = SortOrder.Ascending) Then
                ' Ascending sort is selected, return normal result of compare operation    
                Return compareResult
            ElseIf (OrderOfSort = SortOrder.Descending) Then
                ' Descending sort is selected, return negative result of compare operation  
                Return (-compareResult)
            Else
                ' Return '0' to indicate they are equal  
                Return 0
            End If
        End Function

        ' Gets or sets the number of the column to which to apply the sorting operation (Defaults to '0').  
        Public Property SortColumn() As Integer
            Set(ByVal Value As Integer)
                ' No range check is made here. An index beyond a row's columns makes every
                ' comparison return 0 through the swallowed exception.
                ColumnToSort = Value
            End Set
            Get
                Return ColumnToSort
            End Get
        End Property

        ' Gets or sets the order of sorting to apply 
        ' (for example, 'Ascending' or 'Descending').  
        Public Property Order() As SortOrder
            Set(ByVal Value As SortOrder)
                ' Order must be set to Ascending or Descending before sorting; left at its initial
                ' None value, Compare reports every pair as equal.
                OrderOfSort = Value
            End Set
            Get
                Return OrderOfSort
            End Get
        End Property
    End Class

End Class
