' Holds the column sorters for the form's list views and the handlers that edit and save a CLIS
' header row in baplie_edi. ListViewColumnSorter compares one subitem column, puts numbers before
' text, and then flips or cancels the result according to its Order; ListViewItemComparer always
' does a plain ascending text compare. Saving reads the stored row by reference number, writes a
' tblLogEditField row for each field that changed, updates the row, and then locks the header
' controls. The ship agent and vessel combo handlers rebuild their lists from the shipagent and
' callsign tables through shared helpers, and copy the chosen agent's name and branch into the
' form. SQL is built by string concatenation with text values passed through QuoteSql, and the
' handlers that query directly open and close the shared SqlConn themselves.
Partial Public Class frmCLIS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Compares two ListViewItems by the Text of one subitem using String.Compare, which is
    ''' case-sensitive and culture-aware; it has no sort order, so its results are always ascending.
    ''' </summary>
    Public Class ListViewItemComparer
        Implements IComparer

        ''' <summary>
        ''' Subitem index to compare, where 0 is the item's own text; it is not checked against the
        ''' subitem count, so an index past the last subitem makes SubItems throw in Compare.
        ''' </summary>
        Private col As Integer
        Public Sub New()
            col = 0
        End Sub

        Public Sub New(ByVal column As Integer)

            col = column
        End Sub

        ''' <summary>
        ''' Both arguments are cast straight to ListViewItem, so any other object throws
        ''' InvalidCastException here.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim returnVal As Integer = -1
            ' Culture-aware comparison puts "apple" before "Banana", whereas an ordinal comparison
            ' would put the uppercase letter first.
            returnVal = String.Compare(DirectCast(x, ListViewItem).SubItems(col).Text, DirectCast(y, ListViewItem).SubItems(col).Text)
            Return returnVal
        End Function
    End Class
    ''' <summary>
    ''' Starts at column 0 with SortOrder.None, under which Compare returns 0 for every pair, so
    ''' Order must be set to Ascending or Descending before this sorter orders anything.
    ''' </summary>
    Public Class ListViewColumnSorter
        Implements IComparer
        ''' <summary>
        ''' Specifies the column to be sorted
        ''' </summary>
        Private ColumnToSort As Integer
        ''' <summary>
        ''' Specifies the order in which to sort (i.e. 'Ascending').
        ''' </summary>
        Private OrderOfSort As SortOrder
        ''' <summary>
        ''' Case insensitive comparer object
        ''' </summary>
        Private ObjectCompare As CaseInsensitiveComparer

        ''' <summary>
        ''' Class constructor.  Initializes various elements
        ''' </summary>
        Public Sub New()

            ' Initialize the column to '0'
            ColumnToSort = 0

            ' Initialize the sort order to 'none'
            OrderOfSort = SortOrder.None

            ' Initialize the CaseInsensitiveComparer object
            ObjectCompare = New CaseInsensitiveComparer()
        End Sub

        ''' <summary>
        ''' This method is inherited from the IComparer interface.  It compares the two objects passed using a case insensitive comparison.
        ''' </summary>
        ''' <param name="x">First object to be compared</param>
        ''' <param name="y">Second object to be compared</param>
        ''' <returns>The result of the comparison. "0" if equal, negative if 'x' is less than 'y' and positive if 'x' is greater than 'y'</returns>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            ' compareResult starts at 0; if anything inside the Try throws (for example,
            ' SortColumn is past the last subitem), it stays 0 and the pair counts as equal.
            Dim compareResult As Integer
            Dim listviewX As ListViewItem
            Dim listviewY As ListViewItem

            ' Cast the objects to be compared to ListViewItem objects
            listviewX = CType(x, ListViewItem)
            ' The casts sit outside the Try, so a non-ListViewItem argument throws to the caller
            ' instead of being treated as equal.
            listviewY = CType(y, ListViewItem)

            ' Nothing here is Decimal zero; TryParse only needs them as output slots.
            Dim xD As Decimal = Nothing
            Dim yD As Decimal = Nothing
            Dim xIsNum, yIsNum As Boolean

            ' Compare the two items
            Try
                ' Both texts are parsed before any branch, so each case below knows which side is
                ' numeric.
                xIsNum = Decimal.TryParse(listviewX.SubItems(ColumnToSort).Text, xD)
                yIsNum = Decimal.TryParse(listviewY.SubItems(ColumnToSort).Text, yD)
                If xIsNum AndAlso yIsNum Then
                    ' Both items are tested as numbers; a number sorts before plain text.
                    ' Numeric compare sorts "9" before "10", which a plain text compare would reverse.
                    compareResult = Decimal.Compare(xD, yD)
                ElseIf xIsNum Then
                    ' Example: with x = "5" and y = "abc", only x parses, so the result is -1 and
                    ' "5" comes first when ascending; Descending negates this to 1 and puts "abc"
                    ' first.
                    compareResult = -1
                ElseIf yIsNum Then
                    compareResult = 1
                Else
                    ' Two non-numeric texts are compared without regard to case, so "abc" and
                    ' "ABC" return 0 and count as equal.
                    compareResult = ObjectCompare.Compare(listviewX.SubItems(ColumnToSort).Text, listviewY.SubItems(ColumnToSort).Text)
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

        ''' <summary>
        ''' Gets or sets the number of the column to which to apply the sorting operation (Defaults to '0').
        ''' </summary>
        Public Property SortColumn() As Integer
            Set(ByVal Value As Integer)
                ' There is no range check here; an out-of-range column only shows up later, as
                ' every pair comparing equal in Compare.
                ColumnToSort = Value
            End Set
            Get
                Return ColumnToSort
            End Get
        End Property

        ''' <summary>
        ''' Gets or sets the order of sorting to apply (for example, 'Ascending' or 'Descending').
        ''' </summary>
        Public Property Order() As SortOrder
            Set(ByVal Value As SortOrder)
                ' SortOrder.None makes Compare return 0 for all pairs, whatever the column.
                OrderOfSort = Value
            End Set
            Get
                Return OrderOfSort
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Doubles each single quote so the text can sit inside a '...' SQL literal, turning O'Neil
    ''' into O''Neil; callers must add the surrounding quotes themselves.
    ''' </summary>
    Private Function QuoteSql(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' The steps run in a fixed order: read the stored row, log each changed field, update the row,
    ''' report the result, and finally lock the header controls whatever the outcome.
    ''' </summary>
    Private Sub btSaveH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSaveH.Click
        Dim sql As String
        Dim sChk As Boolean = False
        Dim sEdiUserOld, sShipAgentOld, sBranchOld, sCallsignOld, sVoyOld As String
        Dim sXmlUserNew, sShipAgentNew As String
        Dim sRcnNoOld As String = ""
        Dim sUpdate, sLogForm, sFieldEdit As String
        Dim saDateOld As Date
        sCallsignOld = ""
        sVoyOld = ""
        sEdiUserOld = ""
        sShipAgentOld = ""
        sBranchOld = ""
        sXmlUserNew = ""
        sShipAgentNew = ""
        Try
            ' SqlConn is a shared field that the ship agent lookup handlers also reassign; this
            ' handler closes it on both the success path and the error path.
            SqlConn = Conn.OpenConnection("")
            ' The stored row is read first so that the log compares stored values with the values
            ' on screen before the update overwrites them.
            sql = "Select * from baplie_edi Where reference_no = '" & QuoteSql(txRefNo.Text) & "'"
            ds = Conn.SelectDataset(sql, "Edit", SqlConn)
            dt = ds.Tables("Edit")
            For Each dr In dt.Rows
                sRcnNoOld = dr("received_ctrn_no").ToString
                sCallsignOld = dr("callsign").ToString
                sVoyOld = dr("voyage").ToString
                sEdiUserOld = dr("edi_user_id").ToString
                sShipAgentOld = dr("shipagent_tax_id").ToString
                sBranchOld = dr("shipagent_branch").ToString
                ' The loop keeps the values of the last matching row. If no row matches, every old
                ' text value stays empty, so none of them is logged, and saDateOld keeps Date's
                ' default value, so the arrival date check below always sees a change. An empty
                ' arrival_date also keeps that default. An unparsable arrival_date makes CDate
                ' throw, which skips every log insert and the update.
                If Not IsDBNull(dr("arrival_date")) AndAlso dr("arrival_date").ToString <> "" Then
                    saDateOld = CDate(dr("arrival_date").ToString)
                End If
            Next
            sLogForm = ""
            sFieldEdit = ""
            ' A field is logged only when its stored value is non-empty and differs from the
            ' control, so a field that was stored empty and is now filled gets updated but not
            ' logged; the comparison is case-sensitive, so a change of letter case alone is
            ' logged.
            If sRcnNoOld <> "" Then
                If sRcnNoOld <> txRCNNo.Text Then
                    sFieldEdit = "Receive Control No"
                    sLogForm = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                    ' sFieldEdit is a fixed label and goes in unquoted, while stored and entered
                    ' text passes through QuoteSql; the result of the insert is not checked.
                    sLogForm += "VALUES('CLIS','" & QuoteSql(txRefNo.Text) & "','" & sFieldEdit & "','" & QuoteSql(sRcnNoOld) & "','" & QuoteSql(txRCNNo.Text) & "','" & QuoteSql(sLoginUser) & "',getdate())"
                    Conn.Update_Insert_Delete_Data(sLogForm, SqlConn)
                End If
            End If
            If sCallsignOld <> "" Then
                If sCallsignOld <> txCallsign.Text Then
                    sFieldEdit = "Callsign"
                    sLogForm = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                    sLogForm += "VALUES('CLIS','" & QuoteSql(txRefNo.Text) & "','" & sFieldEdit & "','" & QuoteSql(sCallsignOld) & "','" & QuoteSql(txCallsign.Text) & "','" & QuoteSql(sLoginUser) & "',getdate())"
                    Conn.Update_Insert_Delete_Data(sLogForm, SqlConn)
                End If
            End If
            If sVoyOld <> "" Then
                If sVoyOld <> txVoy.Text Then
                    sFieldEdit = "Voyage"
                    sLogForm = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                    sLogForm += "VALUES('CLIS','" & QuoteSql(txRefNo.Text) & "','" & sFieldEdit & "','" & QuoteSql(sVoyOld) & "','" & QuoteSql(txVoy.Text) & "','" & QuoteSql(sLoginUser) & "',getdate())"
                    Conn.Update_Insert_Delete_Data(sLogForm, SqlConn)
                End If
            End If
            If sEdiUserOld <> "" Then
                If sEdiUserOld <> txUserId.Text Then
                    sFieldEdit = "XML User Id"
                    sLogForm = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                    sLogForm += "VALUES('CLIS','" & QuoteSql(txRefNo.Text) & "','" & sFieldEdit & "','" & QuoteSql(sEdiUserOld) & "','" & QuoteSql(txUserId.Text) & "','" & QuoteSql(sLoginUser) & "',getdate())"
                    Conn.Update_Insert_Delete_Data(sLogForm, SqlConn)
                End If
            End If
            If sShipAgentOld <> "" Then
                If sShipAgentOld <> txShipagentId.Text Then
                    sFieldEdit = "Ship Agent Tax ID"
                    sLogForm = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                    sLogForm += "VALUES('CLIS','" & QuoteSql(txRefNo.Text) & "','" & sFieldEdit & "','" & QuoteSql(sShipAgentOld) & "','" & QuoteSql(txShipagentId.Text) & "','" & QuoteSql(sLoginUser) & "',getdate())"
                    Conn.Update_Insert_Delete_Data(sLogForm, SqlConn)
                End If
            End If
            If sBranchOld <> "" Then
                If sBranchOld <> txShipBranch.Text Then
                    sFieldEdit = "Ship Agent Branch"
                    sLogForm = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                    sLogForm += "VALUES('CLIS','" & QuoteSql(txRefNo.Text) & "','" & sFieldEdit & "','" & QuoteSql(sBranchOld) & "','" & QuoteSql(txShipBranch.Text) & "','" & QuoteSql(sLoginUser) & "',getdate())"
                    Conn.Update_Insert_Delete_Data(sLogForm, SqlConn)
                End If
            End If
            ' The comparison covers the time of day as well as the date, so a difference in time
            ' alone is logged as a change.
            If saDateOld <> dtpArrival.Value Then
                sFieldEdit = "Arrival Date"
                sLogForm = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                ' OldData uses the current culture's Date.ToString and NewData uses the picker's
                ' displayed Text, so these two columns can differ in format from each other and
                ' from the invariant format written to baplie_edi.
                sLogForm += "VALUES('CLIS','" & QuoteSql(txRefNo.Text) & "','" & sFieldEdit & "','" & QuoteSql(saDateOld.ToString) & "','" & QuoteSql(dtpArrival.Text) & "','" & QuoteSql(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(sLogForm, SqlConn)
            End If

            ' The date is written with the invariant culture, so the year is Gregorian whatever
            ' the current culture.
            sUpdate = "Update baplie_edi Set received_ctrn_no = '" & QuoteSql(txRCNNo.Text) & "',arrival_date = '" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "',shipagent_tax_id = '" & QuoteSql(txShipagentId.Text) & "'"
            sUpdate = sUpdate & ",shipagent_branch = '" & QuoteSql(txShipBranch.Text) & "',edi_user_id = '" & QuoteSql(txUserId.Text) & "',callsign = '" & QuoteSql(txCallsign.Text) & "',voyage = '" & QuoteSql(txVoy.Text) & "'"
            sUpdate = sUpdate & " Where reference_no = '" & QuoteSql(txRefNo.Text) & "'"
            ' The log rows are inserted before this update, so they remain even when the update
            ' reports failure.
            sChk = Conn.Update_Insert_Delete_Data(sUpdate, SqlConn)
            If sChk = True Then
                MsgBox("Save Edit Success")
            Else
                MsgBox("Save Edit Unsuccess")
            End If
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            MsgBox("Save Edit Error : " & ex.ToString)
            Conn.CloseConnection(SqlConn)
        End Try
        ' This runs whether the save succeeded, failed or threw; because btSaveH is disabled here,
        ' another edit needs the controls enabled again first.
        txRCNNo.ReadOnly = True
        txCallsign.Enabled = False
        txVoy.Enabled = False
        txUserId.Enabled = False
        txShipagentId.Enabled = False
        dtpArrival.Enabled = False
        btSaveH.Enabled = False
    End Sub
    ''' <summary>
    ''' With empty text, the full agent list is loaded; otherwise SetCursorDDL is asked for the
    ''' current tax id's display text, the list is reloaded, and that text is selected again.
    ''' </summary>
    Private Sub txShipagentId_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles txShipagentId.DropDown
        Dim sql, sOld As String
        Dim sIndex As Integer
        sql = ""
        If txShipagentId.Text = "" Then
            sql = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            Set_Dropdown(sql, "shipagent", txShipagentId, "Show", "tax_id")
        Else
            sql = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            sOld = ""
            sOld = SetCursorDDL(sql, "shipagent_", " and tax_id = '" & QuoteSql(txShipagentId.Text) & "'")
            Set_Dropdown(sql, "shipagent", txShipagentId, "Show", "tax_id")
            ' The search starts after index 1 when there are more than two items, otherwise from
            ' the top (-1); only a match above index 0 is applied, and no match (-1) leaves the
            ' selection that Set_Dropdown produced.
            sIndex = txShipagentId.FindStringExact(sOld, If(txShipagentId.Items.Count > 2, 1, -1))
            If sIndex > 0 Then
                txShipagentId.SelectedIndex = sIndex
            End If
        End If
    End Sub
    Private Sub txShipagentId_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txShipagentId.KeyDown
        Call DDLshowlist(txShipagentId, e)
    End Sub
    ''' <summary>
    ''' Filled text with no usable SelectedValue does nothing; cleared text clears the agent name,
    ''' while the branch box keeps its value.
    ''' </summary>
    Private Sub txShipagentId_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txShipagentId.LostFocus
        Dim sql As String
        sql = ""
        If txShipagentId.Text <> "" Then
            ' In VB, comparing a String to Nothing with = is also true for the empty string, so an
            ' empty SelectedValue lands in this empty branch along with DBNull and Nothing.
            If IsDBNull(txShipagentId.SelectedValue) OrElse IsNothing(txShipagentId.SelectedValue) OrElse txShipagentId.SelectedValue.ToString = Nothing Then
            Else
                sql = " Select tax_id from shipagent where tax_id = '" & QuoteSql(txShipagentId.SelectedValue.ToString) & "'"
                Set_Dropdown2(sql, "shipagent", txShipagentId, "tax_id")
            End If
        Else
            txShipagentName.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' This also runs on programmatic changes, such as the SelectedIndex set in the DropDown
    ''' handler, so name and branch follow those too; a user pick raises both this event and
    ''' SelectionChangeCommitted, so the same lookup runs twice.
    ''' </summary>
    Private Sub txShipId_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txShipagentId.SelectedValueChanged
        Dim sql As String
        sql = ""
        ' The local ds and dt shadow the ones btSaveH_Click uses, so this lookup leaves those
        ' alone, but SqlConn is still the shared connection.
        Dim ds As New DataSet
        Dim dt As New DataTable
        If txShipagentId.Text <> "" Then
            If IsDBNull(txShipagentId.SelectedValue) OrElse IsNothing(txShipagentId.SelectedValue) OrElse txShipagentId.SelectedValue.ToString = Nothing Then
            Else
                sql = " Select shipagent_code,shipagent_name ,shipagent_branch  from shipagent Where tax_id = '" & QuoteSql(txShipagentId.SelectedValue.ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                Try
                ds = Conn.SelectDataset(sql, "Type", SqlConn)
                dt = ds.Tables("Type")
                ' If several agents share the tax id, the last row's name and branch win; if no
                ' row matches, both boxes stay unchanged.
                For Each row In dt.Rows
                    txShipagentName.Text = row("shipagent_name").ToString
                    txShipBranch.Text = row("shipagent_branch").ToString
                Next
                Finally
                    Conn.CloseConnection(SqlConn)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' This is the same lookup as txShipId_SelectedValueChanged but runs only for selections the
    ''' user commits, so a change to one handler should be made in both.
    ''' </summary>
    Private Sub txShipagentId_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles txShipagentId.SelectionChangeCommitted
        Dim sql As String
        sql = ""
        Dim ds As New DataSet
        Dim dt As New DataTable
        If txShipagentId.Text <> "" Then
            If IsDBNull(txShipagentId.SelectedValue) OrElse IsNothing(txShipagentId.SelectedValue) OrElse txShipagentId.SelectedValue.ToString = Nothing Then
            Else
                sql = " Select shipagent_code,shipagent_name ,shipagent_branch  from shipagent Where tax_id = '" & QuoteSql(txShipagentId.SelectedValue.ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                Try
                ds = Conn.SelectDataset(sql, "Type", SqlConn)
                dt = ds.Tables("Type")
                For Each row In dt.Rows
                    txShipagentName.Text = row("shipagent_name").ToString
                    txShipBranch.Text = row("shipagent_branch").ToString
                Next
                Finally
                    Conn.CloseConnection(SqlConn)
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Digits 0–9 (48–57), backspace (8) and Enter (13) pass through; every other key is
    ''' suppressed, a message box is shown, and focus returns to the box.
    ''' </summary>
    Private Sub txRackNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txRackNo.KeyPress
        Select Case Asc(UCase(e.KeyChar))
            Case 48 To 57
                e.Handled = False
            Case 8, 13
                e.Handled = False
            Case Else
                e.Handled = True
                MessageBox.Show("กรุณาระบุข้อมูลเป็นตัวเลขเท่านั้น")
                txRackNo.Select()
        End Select
    End Sub
    ''' <summary>
    ''' Items show as "callsign | vessel" with callsign as the value, the same form that the Leave
    ''' and LostFocus handlers split apart again.
    ''' </summary>
    Private Sub tx2Vessel_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles tx2Vessel.DropDown
        Dim sql As String
        sql = ""
        sql = " Select callsign+' | '+vessel as Show,callsign  from callsign "
        Set_Dropdown(sql, "tblPort", tx2Vessel, "Show", "callsign")
    End Sub
    Private Sub tx2Vessel_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tx2Vessel.Leave
        Dim vesselNm As String()
        Dim sql As String
        sql = ""
        ' Only the text before the first bar is kept: "ABCD | SHIP ONE" gives "ABCD " with a
        ' trailing space, which SQL Server's = comparison ignores, and text without a bar is used
        ' whole.
        vesselNm = Split(tx2Vessel.Text, "|")
        sql = " Select callsign as Show,callsign  from callsign Where callsign = '" & QuoteSql(vesselNm(0)) & "'"
        ' The list is reloaded with only the matching callsign, shown as the plain callsign
        ' without the vessel part.
        Set_Dropdown(sql, "callsign", tx2Vessel, "callsign", "callsign")
    End Sub
    ''' <summary>
    ''' This is the same reload as tx2Vessel_Leave; moving focus away raises both events, so the
    ''' query runs twice.
    ''' </summary>
    Private Sub tx2Vessel_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tx2Vessel.LostFocus
        Dim vesselNm As String()
        Dim sql As String
        sql = ""
        vesselNm = Split(tx2Vessel.Text, "|")
        sql = " Select callsign as Show,callsign  from callsign Where callsign = '" & QuoteSql(vesselNm(0)) & "'"
        Set_Dropdown(sql, "callsign", tx2Vessel, "callsign", "callsign")
    End Sub

End Class
