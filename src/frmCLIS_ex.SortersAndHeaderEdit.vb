' Edits the header of a CLIS record: the save button loads the current baplie_edi row for the
' reference number and compares each stored field with its control. It writes one tblLogEditField
' row per changed field, updates the whole row, and then locks the header controls. The ship agent
' combo box lists agents by tax id, and picking one fills the name and branch boxes. The vessel
' combo box lists callsigns and trims the typed text back to the callsign on exit. The manifest
' button passes the reference number, callsign and voyage to frmChg1 through shared form fields,
' which are cleared once the grid is reloaded. Two IComparer classes sort ListView items by one
' column.
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop

Partial Public Class frmCLIS_ex
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a single-quoted SQL literal, e.g.
    ''' AB'C becomes AB''C; every user-typed value in this file goes through it before
    ''' concatenation.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Reads the stored header first, then writes audit rows, then the update; the reads must come
    ''' before the UPDATE or the old values would already be overwritten.
    ''' </summary>
    Private Sub btSaveH_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSaveH.Click
        'Updating...
        Dim l_Arrival_Date As Date
        ' Set only by the final UPDATE; the audit inserts do not affect the success message.
        Dim IsSave As Boolean = False
        Dim l_Receive_Ctrn_No As String = "", l_CallSign As String = ""
        Dim l_Voy As String = "", l_User_Id As String = ""
        Dim l_Shipagent_Code As String = "", l_Shipagent_Tax As String = ""
        Dim l_Shipagent_Name As String = "", l_Shipagent_Branch As String = ""

        Dim sSQL, sSQL_Edit As String
        Dim sFieldEdit As String
        Try
            ' One connection is opened here and shared by the select, every audit insert and the
            ' update, then closed in both the success and the error path.
            SqlConn = Conn.OpenConnection("")
            sSQL = "Select * from baplie_edi " & "Where reference_no = '" & SqlText(txRefNo.Text) & "'"
            ds = Conn.SelectDataset(sSQL, "Edit", SqlConn)
            dt = ds.Tables("Edit")
            ' If several rows share the reference number, the last one's values win; if none
            ' match, the text locals stay empty, so every text field skips logging.
            For Each dr In dt.Rows
                l_Receive_Ctrn_No = dr.Item("received_ctrn_no").ToString
                l_CallSign = dr.Item("callsign").ToString
                l_Voy = dr.Item("voyage").ToString
                l_User_Id = dr.Item("edi_user_id").ToString
                l_Shipagent_Tax = dr.Item("shipagent_tax_id").ToString
                l_Shipagent_Branch = dr.Item("shipagent_branch").ToString
                ' A null arrival_date converts to an empty string, which CDate cannot parse; the
                ' exception jumps to the Catch, so no audit row after this point and no update is
                ' written.
                l_Arrival_Date = CDate(dr.Item("arrival_date").ToString)
            Next

            sSQL_Edit = ""
            sFieldEdit = ""

            ' Each block below follows the same rule: skip when the stored value is empty or
            ' equals the control's text, otherwise insert one log row. For example, a stored
            ' callsign ABC with ABD typed gives FieldNameEdit Callsign, OldData ABC, NewData ABD.
            If l_Receive_Ctrn_No = "" Then GoTo Label1
            If l_Receive_Ctrn_No = txRCNNo.Text Then GoTo Label1
            sFieldEdit = "Receive Control No"
            sSQL_Edit = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) " & _
                                    "VALUES('CLIS','" & SqlText(txRefNo.Text) & "','" & sFieldEdit & "','" & SqlText(l_Receive_Ctrn_No) & "','" & SqlText(txRCNNo.Text) & "','" & SqlText(sLoginUser) & "',getdate())"
            Conn.Update_Insert_Delete_Data(sSQL_Edit, SqlConn)
Label1:
            If l_CallSign = "" Then GoTo Label2
            If l_CallSign = txCallsign.Text Then GoTo Label2
            sFieldEdit = "Callsign"
            sSQL_Edit = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) " & _
                                    "VALUES('CLIS','" & SqlText(txRefNo.Text) & "','" & sFieldEdit & "','" & SqlText(l_CallSign) & "','" & SqlText(txCallsign.Text) & "','" & SqlText(sLoginUser) & "',getdate())"
            Conn.Update_Insert_Delete_Data(sSQL_Edit, SqlConn)
Label2:
            If l_Voy = "" Then GoTo Label3
            If l_Voy = txVoy.Text Then GoTo Label3
            sFieldEdit = "Voyage"
            sSQL_Edit = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) " & _
                                    "VALUES('CLIS','" & SqlText(txRefNo.Text) & "','" & sFieldEdit & "','" & SqlText(l_Voy) & "','" & SqlText(txVoy.Text) & "','" & SqlText(sLoginUser) & "',getdate())"
            Conn.Update_Insert_Delete_Data(sSQL_Edit, SqlConn)
Label3:
            If l_User_Id = "" Then GoTo Label4
            If l_User_Id = txUserId.Text Then GoTo Label4
            sFieldEdit = "XML User Id"
            sSQL_Edit = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) " & _
                                    "VALUES('CLIS','" & SqlText(txRefNo.Text) & "','" & sFieldEdit & "','" & SqlText(l_User_Id) & "','" & SqlText(txUserId.Text) & "','" & SqlText(sLoginUser) & "',getdate())"
            Conn.Update_Insert_Delete_Data(sSQL_Edit, SqlConn)
Label4:
            If l_Shipagent_Tax = "" Then GoTo Label5
            If l_Shipagent_Tax = txShipagentId.Text Then GoTo Label5
            sFieldEdit = "Ship Agent Tax ID"
            sSQL_Edit = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) " & _
                                    "VALUES('CLIS','" & SqlText(txRefNo.Text) & "','" & sFieldEdit & "','" & SqlText(l_Shipagent_Tax) & "','" & SqlText(txShipagentId.Text) & "','" & SqlText(sLoginUser) & "',getdate())"
            Conn.Update_Insert_Delete_Data(sSQL_Edit, SqlConn)
Label5:
            If l_Shipagent_Branch = "" Then GoTo Label6
            If l_Shipagent_Branch = txShipBranch.Text Then GoTo Label6
            sFieldEdit = "Ship Agent Branch"
            sSQL_Edit = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) " & _
                                    "VALUES('CLIS','" & SqlText(txRefNo.Text) & "','" & sFieldEdit & "','" & SqlText(l_Shipagent_Branch) & "','" & SqlText(txShipBranch.Text) & "','" & SqlText(sLoginUser) & "',getdate())"
            Conn.Update_Insert_Delete_Data(sSQL_Edit, SqlConn)
Label6:
            ' Unlike the text fields there is no empty check, and the comparison covers time as
            ' well as date. Old data is written with the current culture's Date.ToString, while
            ' new data is the picker's displayed Text, so the two columns can use different
            ' formats.
            If l_Arrival_Date = dtpArrival.Value Then GoTo Label7
            sFieldEdit = "Arrival Date"
            sSQL_Edit = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) " & _
                                    "VALUES('CLIS','" & SqlText(txRefNo.Text) & "','" & sFieldEdit & "','" & l_Arrival_Date.ToString & "','" & dtpArrival.Text & "','" & SqlText(sLoginUser) & "',getdate())"
            Conn.Update_Insert_Delete_Data(sSQL_Edit, SqlConn)
Label7:
            ' Writes all seven columns on every save, changed or not; the invariant yyyy-MM-dd
            ' HH:mm:ss format keeps the date literal independent of the machine's regional
            ' settings.
            sSQL = "Update baplie_edi Set received_ctrn_no = '" & SqlText(txRCNNo.Text) & "'," & _
                    "arrival_date = '" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'," & _
                            "shipagent_tax_id = '" & SqlText(txShipagentId.Text) & "'"

            sSQL = sSQL & ",shipagent_branch = '" & SqlText(txShipBranch.Text) & "'," & _
                    "edi_user_id = '" & SqlText(txUserId.Text) & "'," & _
                    "callsign = '" & SqlText(txCallsign.Text) & "'," & _
                    "voyage = '" & SqlText(txVoy.Text) & "'"

            sSQL = sSQL & " Where reference_no = '" & SqlText(txRefNo.Text) & "'"
            IsSave = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)


            ' The message reflects only the value returned by Update_Insert_Delete_Data for the
            ' UPDATE statement.
            If IsSave = True Then
                MsgBox("Save Edit Success")
            Else
                MsgBox("Save Edit Unsuccess")
            End If
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ' ex.ToString includes the stack trace in the message box.
            MsgBox("Save Edit Error : " & ex.ToString)
            Conn.CloseConnection(SqlConn)
        End Try

        ' Runs after the Try block, so the header is locked again whether the save succeeded,
        ' failed or threw.
        txRCNNo.ReadOnly = True

        txCallsign.Enabled = False
        txVoy.Enabled = False
        txUserId.Enabled = False
        txShipagentId.Enabled = False
        dtpArrival.Enabled = False

        btSaveH.Enabled = False

    End Sub

#End Region

    ''' <summary>
    ''' Rebuilds the list each time it opens, showing agent names with tax_id as the value, and only
    ''' agents that have a tax id. When a tax id is already typed, SetCursorDDL looks up the
    ''' matching entry so it can be reselected after the rebuild.
    ''' </summary>
    Private Sub txShipagentId_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles txShipagentId.DropDown
        Dim sSQL As String = ""
        Dim tmp_code As String
        Dim ix As Integer
        If txShipagentId.Text = "" Then
            sSQL = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            Set_Dropdown(sSQL, "shipagent", txShipagentId, "Show", "tax_id")
        Else
            sSQL = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            tmp_code = ""
            tmp_code = SetCursorDDL(sSQL, "shipagent_", " and tax_id = '" & SqlText(txShipagentId.Text) & "'")
            Set_Dropdown(sSQL, "shipagent", txShipagentId, "Show", "tax_id")
            ' With more than two items the search starts after index 1, otherwise from the
            ' beginning; a match at index 0 is not selected because of the ix > 0 test.
            ix = txShipagentId.FindStringExact(tmp_code, If(txShipagentId.Items.Count > 2, 1, -1))
            If ix > 0 Then txShipagentId.SelectedIndex = ix
        End If
    End Sub

    ''' <summary>
    ''' Key handling is left to DDLshowlist.
    ''' </summary>
    Private Sub txShipagentId_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txShipagentId.KeyDown
        DDLshowlist(txShipagentId, e)
    End Sub

    ''' <summary>
    ''' If an agent is selected, the list is reloaded with just that tax id via Set_Dropdown2. If
    ''' nothing is selected, nothing changes. If the text is empty, the agent name box is cleared.
    ''' </summary>
    Private Sub txShipagentId_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txShipagentId.LostFocus
        Dim sSQL As String = ""
        If txShipagentId.Text <> "" Then
            If IsDBNull(txShipagentId.SelectedValue) OrElse txShipagentId.SelectedValue Is Nothing OrElse txShipagentId.SelectedValue.ToString = Nothing Then
            Else
                sSQL = " Select tax_id from shipagent where tax_id = '" & SqlText(txShipagentId.SelectedValue.ToString) & "'"
                Set_Dropdown2(sSQL, "shipagent", txShipagentId, "tax_id")
            End If
        Else
            txShipagentName.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Fires whenever the selected value changes, including changes made in code by the dropdown
    ''' rebuilds. It fills the name and branch boxes from the agent with that tax id, and the last
    ''' matching row wins.
    ''' </summary>
    Private Sub txShipId_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txShipagentId.SelectedValueChanged
        Dim sSQL As String
        Dim dsA As DataSet
        Dim dtA As DataTable
        Dim drA As Object

        sSQL = ""
        dsA = New DataSet
        dtA = New DataTable
        If txShipagentId.Text <> "" Then
            If IsDBNull(txShipagentId.SelectedValue) OrElse txShipagentId.SelectedValue Is Nothing OrElse txShipagentId.SelectedValue.ToString = Nothing Then
            Else
                sSQL = " Select shipagent_code,shipagent_name ,shipagent_branch  from shipagent Where tax_id = '" & SqlText(txShipagentId.SelectedValue.ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                Try
                dsA = Conn.SelectDataset(sSQL, "Type", SqlConn)
                dtA = dsA.Tables("Type")
                For Each drA In dtA.Rows

                    txShipagentName.Text = drA("shipagent_name").ToString
                    txShipBranch.Text = drA("shipagent_branch").ToString

                Next
                Finally
                    ' Finally closes the connection even if the select throws; the exception
                    ' itself still propagates.
                    Conn.CloseConnection(SqlConn)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same lookup as the SelectedValueChanged handler, but raised only when the user commits a
    ''' choice, so name and branch are filled even if the value did not change.
    ''' </summary>
    Private Sub txShipagentId_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles txShipagentId.SelectionChangeCommitted
        Dim sSQL As String
        Dim dsA As DataSet
        Dim dtA As DataTable
        Dim drA As Object

        sSQL = ""
        dsA = New DataSet
        dtA = New DataTable
        If txShipagentId.Text <> "" Then
            If IsDBNull(txShipagentId.SelectedValue) OrElse txShipagentId.SelectedValue Is Nothing OrElse txShipagentId.SelectedValue.ToString = Nothing Then
            Else
                sSQL = " Select shipagent_code,shipagent_name ,shipagent_branch  from shipagent Where tax_id = '" & SqlText(txShipagentId.SelectedValue.ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                Try
                dsA = Conn.SelectDataset(sSQL, "Type", SqlConn)
                dtA = dsA.Tables("Type")
                For Each drA In dtA.Rows

                    txShipagentName.Text = drA("shipagent_name").ToString
                    txShipBranch.Text = drA("shipagent_branch").ToString

                Next
                Finally
                    Conn.CloseConnection(SqlConn)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Requires a saved header, since frmChg1 works against the reference number handed over in the
    ''' shared fields.
    ''' </summary>
    Private Sub btAuto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAuto.Click

        If Trim(txRefNo.Text) = "" Then
            MsgBox("Please Save Header Before Choose Manifest - Import")
            Exit Sub
        End If

        sReferenceNo = txRefNo.Text
        sCallsignEx = txCallsign.Text
        sVoyEx = txVoy.Text

        ' Shown modally, so the grid refresh and field clearing below wait until frmChg1 closes.
        My.Forms.frmChg1.ShowDialog()

        ' Must run before sReferenceNo is cleared, because it is passed the shared value.
        Call Set_DataGrid(sReferenceNo)

        sCallsignEx = ""
        sVoyEx = ""
        sReferenceNo = ""

    End Sub

    ''' <summary>
    ''' Accepts only ASCII digits 0–9 (codes 48–57), backspace (8) and Enter (13). Any other key is
    ''' cancelled, and a message asking for numbers only is shown.
    ''' </summary>
    Private Sub txRackNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txRackNo.KeyPress
        Select Case Asc(UCase(e.KeyChar))
            Case 48 To 57, 8, 13
                e.Handled = False
            Case Else
                e.Handled = True
                MessageBox.Show("กรุณาระบุข้อมูลเป็นตัวเลขเท่านั้น")
                txRackNo.Select()
        End Select
    End Sub

    ''' <summary>
    ''' Items display as callsign | vessel with the bare callsign as the value.
    ''' </summary>
    Private Sub tx2Vessel_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles tx2Vessel.DropDown
        Dim sSQL As String = ""
        sSQL = " Select callsign+' | '+vessel as Show,callsign  from callsign "
        Set_Dropdown(sSQL, "tblPort", tx2Vessel, "Show", "callsign")
    End Sub

    ''' <summary>
    ''' Keeps the text before the first |, including any trailing space, e.g. ABCD | SEA gives ABCD
    ''' followed by a space. It then replaces the list with that callsign alone. Text without a | is
    ''' used whole.
    ''' </summary>
    Private Sub tx2Vessel_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tx2Vessel.Leave
        Dim tmp_value() As String
        Dim sSQL As String = ""
        tmp_value = Split(tx2Vessel.Text, "|")

        sSQL = " Select callsign as Show,callsign  from callsign Where callsign = '" & SqlText(tmp_value(0)) & "'"
        Set_Dropdown(sSQL, "callsign", tx2Vessel, "callsign", "callsign")
    End Sub

    ''' <summary>
    ''' Runs the same query as the Leave handler, so leaving the box reloads the list twice.
    ''' </summary>
    Private Sub tx2Vessel_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tx2Vessel.LostFocus
        Dim tmp_value() As String
        Dim sSQL As String = ""
        tmp_value = Split(tx2Vessel.Text, "|")
        sSQL = " Select callsign as Show,callsign  from callsign Where callsign = '" & SqlText(tmp_value(0)) & "'"
        Set_Dropdown(sSQL, "callsign", tx2Vessel, "callsign", "callsign")
    End Sub

    ''' <summary>
    ''' Compares the chosen column's text with culture-aware String.Compare, in ascending order
    ''' only. A column index past an item's subitems throws.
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
            returnVal = [String].Compare(CType(x, ListViewItem).SubItems(col).Text, _
                              CType(y, ListViewItem).SubItems(col).Text)
            Return returnVal
        End Function
    End Class
    ''' <summary>
    ''' Sorts by SortColumn in the direction of Order. Numeric text is compared as Decimal, and
    ''' other text case-insensitively.
    ''' </summary>
    Public Class ListViewColumnSorter
        Implements IComparer
        Private ColumnToSort As Integer
        Private OrderOfSort As SortOrder
        Private ObjectCompare As CaseInsensitiveComparer
        Public Sub New()
            ColumnToSort = 0
            ' With SortOrder.None, Compare returns 0 for every pair, so no reordering happens
            ' until Order is set.
            OrderOfSort = System.Windows.Forms.SortOrder.None
            ObjectCompare = New CaseInsensitiveComparer()
        End Sub
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim compareResult As Integer

            Dim listviewX As ListViewItem = CType(x, ListViewItem)
            Dim listviewY As ListViewItem = CType(y, ListViewItem)
            Dim dm As Decimal = 0
            Dim dmY As Decimal = 0
            Try
                ' Both values are tested. Numbers sort before text. Numeric comparison puts "9"
                ' before "10"; text comparison would put "10" first.
                Dim xIsNum As Boolean = Decimal.TryParse(listviewX.SubItems(ColumnToSort).Text, dm)
                Dim yIsNum As Boolean = Decimal.TryParse(listviewY.SubItems(ColumnToSort).Text, dmY)
                If xIsNum AndAlso yIsNum Then
                    compareResult = Decimal.Compare(dm, dmY)
                ElseIf xIsNum OrElse yIsNum Then
                    ' In a mixed pair the number sorts first in ascending order, e.g. 5 against
                    ' abc gives -1. Descending flips this, so text then comes first.
                    compareResult = If(xIsNum, -1, 1)
                Else
                    compareResult = ObjectCompare.Compare(listviewX.SubItems(ColumnToSort).Text, listviewY.SubItems(ColumnToSort).Text)
                End If

            Catch ex As Exception

            End Try
            If (OrderOfSort = SortOrder.Ascending) Then
                Return compareResult
            ElseIf (OrderOfSort = SortOrder.Descending) Then
                ' Negating the ascending result reverses the order without a separate comparison
                ' path.
                Return (-compareResult)
            Else
                Return 0
            End If
        End Function
        ''' <summary>
        ''' Callers set this and Order, then ask the ListView to sort again; the comparer only reads
        ''' them during Compare.
        ''' </summary>
        Public Property SortColumn() As Integer
            Get
                Return ColumnToSort
            End Get
            Set(ByVal Value As Integer)
                ColumnToSort = Value
            End Set
        End Property
        Public Property Order() As SortOrder
            Get
                Return OrderOfSort
            End Get
            Set(ByVal Value As SortOrder)
                OrderOfSort = Value
            End Set
        End Property
    End Class


End Class
