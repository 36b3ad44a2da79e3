' Saves edits to an mman_edi record, fills the ship agent and company tax ID combo boxes, and
' provides two ListView comparers. btSEdit_Click reads the stored row for the reference number and
' writes a tblLogEditField row for each field whose old value is non-empty and differs from the
' form. It then updates the row from the form and locks the edit controls. Each tax ID combo fills
' its list on DropDown, rebinds on LostFocus, and copies name and branch from the shipagent table
' when a value is chosen or committed. Every handler that queries opens SqlConn and closes it
' within the same call.
Option Explicit On 

Imports System.Data
Imports System
Imports System.Data.SqlClient
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports Microsoft.Office.Interop

Partial Public Class frmSOAMAN_ex
    Inherits System.Windows.Forms.Form

#Region "DROPDOWN SORT"
    ''' <summary>
    ''' Compares two ListViewItems by the text of one fixed subitem, using String.Compare, which is
    ''' culture-sensitive and case-sensitive. It has no direction setting, so any descending order
    ''' must come from elsewhere.
    ''' </summary>
    Public Class ListViewItemComparer
        Implements IComparer
        ''' <summary>
        ''' Zero-based subitem index read in Compare. The parameterless constructor sets it to 0,
        ''' the first column. An index past an item's subitems throws in Compare.
        ''' </summary>
        Private col As Integer

        Public Sub New()
            col = 0
        End Sub

        Public Sub New(ByVal column As Integer)
            col = column
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
                Implements IComparer.Compare
            Dim returnVal As Integer = -1
            returnVal = [String].Compare(CType(x, ListViewItem).SubItems(col).Text, CType(y, ListViewItem).SubItems(col).Text)
            Return returnVal

        End Function
    End Class

    ''' <summary>
    ''' Comparer whose column and direction can be changed between sorts through SortColumn and
    ''' Order. Numeric text is compared by value and other text without regard to case.
    ''' </summary>
    Public Class ListViewColumnSorter
        Implements IComparer

        Private ColumnToSort As Integer

        Private OrderOfSort As SortOrder

        Private ObjectCompare As CaseInsensitiveComparer

        Public Sub New()
            ' Initialize the column to '0'.
            ColumnToSort = 0

            ' Initialize the sort order to 'none'.
            OrderOfSort = System.Windows.Forms.SortOrder.None

            ' Initialize the CaseInsensitiveComparer object.
            ObjectCompare = New CaseInsensitiveComparer()
        End Sub

        ''' <summary>
        ''' Ascending returns the raw result, Descending negates it, and None reports every pair as
        ''' equal. Under Descending, text therefore sorts before numbers. For example, "9" against
        ''' "10" gives -1 ascending and 1 descending.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
                Implements IComparer.Compare
            ' Starts at 0. If reading a subitem throws, for example when ColumnToSort is past an
            ' item's subitems, the empty Catch keeps this 0 and the pair compares as equal.
            Dim compareResult As Integer

            Dim listviewX As ListViewItem
            Dim listviewY As ListViewItem

            ' Cast the objects to be compared to ListViewItem objects.
            listviewX = CType(x, ListViewItem)
            listviewY = CType(y, ListViewItem)
            'assume that all item in this column are number.
            Dim xvalue, yvalue As Decimal
            xvalue = 0.0
            yvalue = 0.0
            'sort data type number.
            Try
                ' Two numbers are compared numerically. A number always sorts before text, and two
                ' texts are compared as strings.
                Dim xIsNum As Boolean = Decimal.TryParse(listviewX.SubItems(ColumnToSort).Text, xvalue)
                ' TryParse uses the current culture and writes 0 into the value on failure, so
                ' only the flags decide whether a cell counts as a number.
                Dim yIsNum As Boolean = Decimal.TryParse(listviewY.SubItems(ColumnToSort).Text, yvalue)
                ' Example: "10" and "9" both parse and compare as 10 > 9, giving 1. "5" against
                ' "abc" gives -1, because only x parsed. "abc" against "ABC" gives 0 from the
                ' case-insensitive comparer.
                If xIsNum AndAlso yIsNum Then
                    compareResult = Decimal.Compare(xvalue, yvalue)
                ElseIf xIsNum Then
                    compareResult = -1
                ElseIf yIsNum Then
                    compareResult = 1
                Else
                    'sort data type String. 
                    compareResult = ObjectCompare.Compare(listviewX.SubItems(ColumnToSort).Text, listviewY.SubItems(ColumnToSort).Text)
                End If
            Catch ex As Exception
            End Try

            ' Calculate correct return value based on object comparison.
            If (OrderOfSort = SortOrder.Ascending) Then
                ' Ascending sort is selected, return normal result of compare operation.
                Return compareResult
            ElseIf (OrderOfSort = SortOrder.Descending) Then
                ' Descending sort is selected, return negative result of compare operation.
                Return (-compareResult)
            Else
                ' Return '0' to indicate they are equal.
                Return 0
            End If
        End Function

        ''' <summary>
        ''' Subitem index used by Compare. It is not range-checked, so set it to a column that every
        ''' item has before calling Sort.
        ''' </summary>
        Public Property SortColumn() As Integer
            Set(ByVal Value As Integer)
                ColumnToSort = Value
            End Set
            Get
                Return ColumnToSort
            End Get
        End Property

        ''' <summary>
        ''' Direction applied in Compare. It stays None until set, and under None every comparison
        ''' returns 0.
        ''' </summary>
        Public Property Order() As System.Windows.Forms.SortOrder
            Set(ByVal Value As System.Windows.Forms.SortOrder)
                OrderOfSort = Value
            End Set
            Get
                Return OrderOfSort
            End Get
        End Property
    End Class

#End Region

    ''' <summary>
    ''' Saves the edit for the reference number in txRefNo. It loads the current mman_edi row, logs
    ''' each changed field to tblLogEditField, and then updates the row from the form. The log
    ''' inserts run one by one before the UPDATE, and each uses the same SqlConn.
    ''' </summary>
    Private Sub btSEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSEdit.Click
        Dim v_chg As Boolean = False
        Dim old_ctrn As String = ""
        Dim old_call As String = ""
        Dim old_voy As String = ""
        Dim old_usr As String = ""
        Dim old_shipid As String = ""
        Dim old_shipBranch As String = ""
        Dim old_taxno As String = ""
        Dim old_shipbr As String = ""
        Dim old_ComBranch As String = ""
        Dim old_arr As Date
        Dim old_pod As String = ""
        ' On an exception the message shows the full exception text and the connection is closed.
        ' The controls below are locked after either outcome.
        Try
            SqlConn = Conn.OpenConnection("")
            Dim strSqld As String
            ' If several rows match, the loop keeps the last one's values. If none match, every
            ' old value stays empty, so no text field is logged.
            strSqld = "Select * from mman_edi Where reference_no = '" & SqlText(txRefNo.Text) & "'"
            ds = Conn.SelectDataset(strSqld, "Edit", SqlConn)
            dt = ds.Tables("Edit")
            For Each dr In dt.Rows
                old_ctrn = dr("received_ctrn_no").ToString
                old_call = dr("callsign").ToString
                old_voy = dr("voyage").ToString
                old_usr = dr("edi_user_id").ToString
                old_shipid = dr("shipagent_tax_id").ToString
                old_taxno = dr("company_tax_no").ToString
                old_shipBranch = dr("shipagent_branch").ToString
                old_ComBranch = dr("company_branch").ToString
                ' A null arrival_date leaves old_arr at the default Date.
                If Not IsDBNull(dr("arrival_date")) Then old_arr = CDate(dr("arrival_date").ToString)
                old_pod = dr("port_of_discharge").ToString
            Next
            Dim sSql As String = ""
            Dim sNewField As String = ""
            ' An empty old value writes no log row, even when the form now holds text. A log row
            ' is written only when the old value is non-empty and differs from the textbox. The
            ' same three-way test repeats for each field below.
            If old_ctrn = "" Then
            ElseIf old_ctrn = txRCVNo.Text Then
            Else
                sNewField = "Receive Control No"
                sSql = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                sSql += "VALUES('SAOPER','" & SqlText(txRefNo.Text) & "','" & sNewField & "','" & SqlText(old_ctrn) & "','" & SqlText(txRCVNo.Text) & "','" & SqlText(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(sSql, SqlConn)
            End If
            If old_call = "" Then
            ElseIf old_call = txCallsign.Text Then
            Else
                sNewField = "Callsign"
                sSql = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                sSql += "VALUES('SAOPER','" & SqlText(txRefNo.Text) & "','" & sNewField & "','" & SqlText(old_call) & "','" & SqlText(txCallsign.Text) & "','" & SqlText(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(sSql, SqlConn)
            End If
            If old_voy = "" Then
            ElseIf old_voy = txVoy.Text Then
            Else
                sNewField = "Voyage"
                sSql = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                sSql += "VALUES('SAOPER','" & SqlText(txRefNo.Text) & "','" & sNewField & "','" & SqlText(old_voy) & "','" & SqlText(txVoy.Text) & "','" & SqlText(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(sSql, SqlConn)
            End If
            If old_usr = "" Then
            ElseIf old_usr = txUserId.Text Then
            Else
                sNewField = "XML User Id"
                sSql = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                sSql += "VALUES('SAOPER','" & SqlText(txRefNo.Text) & "','" & sNewField & "','" & SqlText(old_usr) & "','" & SqlText(txUserId.Text) & "','" & SqlText(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(sSql, SqlConn)
            End If

            If old_shipid = "" Then
            ElseIf old_shipid = txShipId.Text Then
            Else
                sNewField = "Ship Agent Tax ID"
                sSql = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                sSql += "VALUES('SAOPER','" & SqlText(txRefNo.Text) & "','" & sNewField & "','" & SqlText(old_shipid) & "','" & SqlText(txShipId.Text) & "','" & SqlText(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(sSql, SqlConn)
            End If
            If old_shipBranch = "" Then
            ElseIf old_shipBranch = txShipBranch.Text Then
            Else
                sNewField = "Ship Agent Branch"
                sSql = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                sSql += "VALUES('SAOPER','" & SqlText(txRefNo.Text) & "','" & sNewField & "','" & SqlText(old_shipBranch) & "','" & SqlText(txShipBranch.Text) & "','" & SqlText(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(sSql, SqlConn)
            End If
            If old_taxno = "" Then
            ElseIf old_taxno = txComTaxNo.Text Then
            Else
                sNewField = "Company Tax No"
                sSql = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                sSql += "VALUES('SAOPER','" & SqlText(txRefNo.Text) & "','" & sNewField & "','" & SqlText(old_taxno) & "','" & SqlText(txComTaxNo.Text) & "','" & SqlText(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(sSql, SqlConn)
            End If
            If old_ComBranch = "" Then
            ElseIf old_ComBranch = txComBranch.Text Then
            Else
                sNewField = "Company Branch"
                sSql = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                sSql += "VALUES('SAOPER','" & SqlText(txRefNo.Text) & "','" & sNewField & "','" & SqlText(old_ComBranch) & "','" & SqlText(txComBranch.Text) & "','" & SqlText(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(sSql, SqlConn)
            End If
            If old_pod = "" Then
            ElseIf old_pod = txPOD.Text Then
            Else
                sNewField = "POD/POL"
                sSql = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                sSql += "VALUES('SAOPER','" & SqlText(txRefNo.Text) & "','" & sNewField & "','" & SqlText(old_pod) & "','" & SqlText(txPOD.Text) & "','" & SqlText(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(sSql, SqlConn)
            End If

            ' The whole DateTime, including time, is compared. A picker value that differs from
            ' the stored value only in time still writes a Berth Date log row.
            If old_arr = dtpArrival.Value Then
            Else
                sNewField = "Berth Date"
                sSql = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                ' The old date is written with the current culture's ToString and the new one with
                ' the picker's display text. Their formats can therefore differ from each other
                ' and from the invariant format used in the UPDATE.
                sSql += "VALUES('SAOPER','" & SqlText(txRefNo.Text) & "','" & sNewField & "','" & old_arr.ToString & "','" & dtpArrival.Text & "','" & SqlText(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(sSql, SqlConn)
            End If

            ' Writes every edited field back in one statement keyed on reference_no. arrival_date
            ' is formatted as yyyy-MM-dd HH:mm:ss with the invariant culture, so the literal does
            ' not depend on the machine's regional settings.
            Dim sSql1 As String = "Update mman_edi Set received_ctrn_no = '" & SqlText(txRCVNo.Text) _
                    & "',company_tax_no = '" & SqlText(txComTaxNo.Text) _
                    & "',company_branch = '" & SqlText(txComBranch.Text) _
                  & "',arrival_date = '" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) _
                    & "',shipagent_tax_id = '" & SqlText(txShipId.Text) & "'"
            sSql1 += ",shipagent_branch = '" & SqlText(txShipBranch.Text) _
                    & "',edi_user_id = '" & SqlText(txUserId.Text) _
                    & "',callsign = '" & SqlText(txCallsign.Text) _
                    & "',voyage = '" & SqlText(txVoy.Text) _
                    & "',port_of_discharge = '" & SqlText(txPOD.Text) & "'"
            sSql1 += " Where reference_no = '" & SqlText(txRefNo.Text) & "'"
            ' The Boolean returned here alone chooses the success or failure message. The log rows
            ' above are already written at this point.
            v_chg = Conn.Update_Insert_Delete_Data(sSql1, SqlConn)
            If v_chg = True Then
                MsgBox("Save Edit Success")
            Else
                MsgBox("Save Edit Unsuccess")
            End If
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            MsgBox("Save Edit Error : " & ex.ToString)
            Conn.CloseConnection(SqlConn)
        End Try

        ' Locks the edit fields and disables the save button whether the save succeeded or not.
        ' Another save needs them enabled again first.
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

    ''' <summary>
    ''' Fills the ship agent combo from shipagent rows that have a tax_id. When text is already
    ''' present, it looks up the display item matching that text as a tax_id before the refill, then
    ''' tries to reselect it.
    ''' </summary>
    Private Sub txShipId_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles txShipId.DropDown 'Ship Agent Tax ID
        Dim strSqld As String = ""
        If txShipId.Text = "" Then
            strSqld = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            Set_Dropdown(strSqld, "shipagent", txShipId, "Show", "tax_id")
        Else
            Dim index As Integer
            strSqld = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            Dim itemcheck As String
            itemcheck = ""
            ' The extra filter treats the current text as a tax_id. The lookup runs before
            ' Set_Dropdown because the refill can replace the combo's text.
            itemcheck = SetCursorDDL(strSqld, "shipagent_", " and tax_id = '" & SqlText(txShipId.Text) & "'")
            Set_Dropdown(strSqld, "shipagent", txShipId, "Show", "tax_id")
            ' The search starts after item 1 when the list has more than two items, and from the
            ' start otherwise. A match at index 0 is never selected because of the > 0 test below.
            index = txShipId.FindStringExact(itemcheck, If(txShipId.Items.Count > 2, 1, -1))
            If index > 0 Then
                txShipId.SelectedIndex = index
            End If
        End If
    End Sub

    Private Sub txShipId_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txShipId.KeyDown
        DDLshowlist(txShipId, e) 'No.6--- Click ลูกศร ขึ้น - ลง แล้ว ดรอปดาวน์ ขึ้น-ลงได้ เพราะเราใส่ KeyDown

    End Sub

    ''' <summary>
    ''' Empty text clears the shown name. Otherwise, if a real SelectedValue exists, the combo is
    ''' rebound to the single shipagent row with that tax_id.
    ''' </summary>
    Private Sub txShipId_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txShipId.LostFocus
        Dim strSqld As String = ""
        If txShipId.Text = "" Then
            txShipName.Text = ""
        Else
            ' SelectedValue is checked for Nothing, DBNull and the empty string, in that order, so
            ' the ToString call is reached only when a value exists.
            If txShipId.SelectedValue Is Nothing OrElse IsDBNull(txShipId.SelectedValue) = True OrElse txShipId.SelectedValue.ToString = vbNullString = True Then
            Else
                strSqld = " Select tax_id from shipagent where tax_id = '" & SqlText(txShipId.SelectedValue.ToString) & "'"
                Set_Dropdown2(strSqld, "shipagent", txShipId, "tax_id")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the agent name and branch for the selected tax_id into the form. If several rows
    ''' match, the last wins. If none match, both fields keep their earlier text.
    ''' </summary>
    Private Sub txShipId_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txShipId.SelectedValueChanged 'Ship Agent Tax ID

        Dim strSqld As String = ""
        Dim ds As New DataSet
        Dim dt As New DataTable

        If txShipId.Text = "" Then
            Exit Sub
        End If

        ' OrElse short-circuits, so SelectedValue.ToString runs only after the Nothing and DBNull
        ' checks pass.
        If txShipId.SelectedValue Is Nothing OrElse IsDBNull(txShipId.SelectedValue) = True OrElse txShipId.SelectedValue.ToString = vbNullString = True Then Exit Sub


        strSqld = " Select shipagent_code,shipagent_name ,shipagent_branch  from shipagent Where tax_id = '" & SqlText(txShipId.SelectedValue.ToString) & "'"
        SqlConn = Conn.OpenConnection("")
        ds = Conn.SelectDataset(strSqld, "Type", SqlConn)
        dt = ds.Tables("Type")
        For Each dr As Object In dt.Rows
            txShipName.Text = dr("shipagent_name").ToString
            txShipBranch.Text = dr("shipagent_branch").ToString
        Next
        Conn.CloseConnection(SqlConn)
    End Sub

    ''' <summary>
    ''' Repeats the name and branch lookup when the user commits a choice from the list, which can
    ''' happen without a SelectedValueChanged for the same value.
    ''' </summary>
    Private Sub txShipId_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles txShipId.SelectionChangeCommitted
        'ชื่อ Description --ชื่อคำอธิบาย เป็นการอัพเดต item ตัวเลือกแบบใน Combobox
        Dim strSqld As String = ""
        Dim ds As New DataSet
        Dim dt As New DataTable

        If txShipId.Text = "" Then
            Exit Sub
        End If

        ' Or evaluates both sides, so ToString is called even when the DBNull test is already
        ' True.
        If IsDBNull(txShipId.SelectedValue) = True Or txShipId.SelectedValue.ToString = vbNullString = True Then Exit Sub


        strSqld = " Select shipagent_code,shipagent_name ,shipagent_branch  from shipagent Where tax_id = '" & SqlText(txShipId.SelectedValue.ToString) & "'"
        SqlConn = Conn.OpenConnection("")
        ds = Conn.SelectDataset(strSqld, "Type", SqlConn)
        dt = ds.Tables("Type")
        For Each dr As Object In dt.Rows
            txShipName.Text = dr("shipagent_name").ToString
            txShipBranch.Text = dr("shipagent_branch").ToString
        Next
        Conn.CloseConnection(SqlConn)
    End Sub

    ''' <summary>
    ''' Same fill and reselect logic as the ship agent combo. Company tax numbers are also drawn
    ''' from the shipagent table.
    ''' </summary>
    Private Sub txComTaxNo_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles txComTaxNo.DropDown 'Company Tax No
        Dim strSqld As String = ""
        If txComTaxNo.Text = "" Then
            strSqld = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            Set_Dropdown(strSqld, "shipagent", txComTaxNo, "Show", "tax_id")
        Else
            Dim index As Integer
            strSqld = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            Dim itemcheck As String
            itemcheck = ""
            itemcheck = SetCursorDDL(strSqld, "shipagent_", " and tax_id = '" & SqlText(txComTaxNo.Text) & "'")
            Set_Dropdown(strSqld, "shipagent", txComTaxNo, "Show", "tax_id")
            ' Start index rule: after item 1 when there are more than two items, else from the
            ' start. As above, a match at index 0 is left unselected.
            index = txComTaxNo.FindStringExact(itemcheck, If(txComTaxNo.Items.Count > 2, 1, -1))
            If index > 0 Then
                txComTaxNo.SelectedIndex = index
            End If
        End If
    End Sub

    Private Sub txComTaxNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txComTaxNo.KeyDown
        DDLshowlist(txComTaxNo, e) 'No.6--- Click ลูกศร ขึ้น - ลง แล้ว ดรอปดาวน์ ขึ้น-ลงได้ เพราะเราใส่ KeyDown

    End Sub

    ''' <summary>
    ''' Empty text clears the company name. A real selected value rebinds the combo to that one
    ''' tax_id row.
    ''' </summary>
    Private Sub txComTaxNo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txComTaxNo.LostFocus
        Dim strSqld As String = ""
        If txComTaxNo.Text = "" Then
            txComName.Text = ""
        Else
            If txComTaxNo.SelectedValue Is Nothing OrElse IsDBNull(txComTaxNo.SelectedValue) = True OrElse txComTaxNo.SelectedValue.ToString = vbNullString = True Then
            Else
                strSqld = " Select tax_id from shipagent where tax_id = '" & SqlText(txComTaxNo.SelectedValue.ToString) & "'"
                Set_Dropdown2(strSqld, "shipagent", txComTaxNo, "tax_id")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the company name and branch from the shipagent row for the selected tax_id. The last
    ''' matching row wins, and no match leaves the fields unchanged.
    ''' </summary>
    Private Sub txComTaxNo_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txComTaxNo.SelectedValueChanged 'Company Tax No

        Dim strSqld As String = ""
        Dim ds As New DataSet
        Dim dt As New DataTable

        If txComTaxNo.Text = "" Then
            Exit Sub
        End If

        If txComTaxNo.SelectedValue Is Nothing OrElse IsDBNull(txComTaxNo.SelectedValue) = True OrElse txComTaxNo.SelectedValue.ToString = vbNullString = True Then Exit Sub


        strSqld = " Select shipagent_code,shipagent_name ,shipagent_branch  from shipagent Where tax_id = '" & SqlText(txComTaxNo.SelectedValue.ToString) & "'"
        SqlConn = Conn.OpenConnection("")
        ds = Conn.SelectDataset(strSqld, "Type", SqlConn)
        dt = ds.Tables("Type")
        For Each dr As Object In dt.Rows
            txComName.Text = dr("shipagent_name").ToString
            txComBranch.Text = dr("shipagent_branch").ToString
        Next
        Conn.CloseConnection(SqlConn)
    End Sub

    ''' <summary>
    ''' Same lookup as SelectedValueChanged, triggered when the user commits a list choice.
    ''' </summary>
    Private Sub txComTaxNo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles txComTaxNo.SelectionChangeCommitted
        'ชื่อ Description --ชื่อคำอธิบาย เป็นการอัพเดต item ตัวเลือกแบบใน Combobox
        Dim strSqld As String = ""
        Dim ds As New DataSet
        Dim dt As New DataTable

        If txComTaxNo.Text = "" Then
            Exit Sub
        End If

        ' Uses non-short-circuit Or, so both conditions are evaluated before the handler decides
        ' to exit.
        If IsDBNull(txComTaxNo.SelectedValue) = True Or txComTaxNo.SelectedValue.ToString = vbNullString = True Then Exit Sub


        strSqld = " Select shipagent_code,shipagent_name ,shipagent_branch  from shipagent Where tax_id = '" & SqlText(txComTaxNo.SelectedValue.ToString) & "'"
        SqlConn = Conn.OpenConnection("")
        ds = Conn.SelectDataset(strSqld, "Type", SqlConn)
        dt = ds.Tables("Type")
        For Each dr As Object In dt.Rows
            txComName.Text = dr("shipagent_name").ToString
            txComBranch.Text = dr("shipagent_branch").ToString
        Next
        Conn.CloseConnection(SqlConn)
    End Sub

    ''' <summary>
    ''' It has no Handles clause. When invoked, it shows frmChg1 modally and returns only after that
    ''' form closes.
    ''' </summary>
    Private Sub btAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        frmChg1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Non-empty text is reformatted through gen.FormatNumber when focus leaves. Empty text is left
    ''' as is.
    ''' </summary>
    Private Sub txNOHbl_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txNOHbl.Leave
        If txNOHbl.Text <> "" Then
            Try
                ' If formatting throws, a message is shown and SelectAgain is called on the box,
                ' and the text keeps what the user typed.
                txNOHbl.Text = gen.FormatNumber(txNOHbl.Text, "3")
            Catch ex As Exception
                MsgBox("ป้อนได้เฉพาะตัวเลขเท่านั้น")
                SelectAgain(txNOHbl)
                Exit Sub
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same leave-time formatting and error handling as txNOHbl, applied to txNOCont.
    ''' </summary>
    Private Sub txNOCont_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txNOCont.Leave
        If txNOCont.Text <> "" Then
            Try
                txNOCont.Text = gen.FormatNumber(txNOCont.Text, "3")
            Catch ex As Exception
                MsgBox("ป้อนได้เฉพาะตัวเลขเท่านั้น")
                SelectAgain(txNOCont)
                Exit Sub
            End Try
        End If
    End Sub

 End Class
