''' <summary>
''' The grid of the master and setup forms: a DataGridView bound to a DataTable, where the user
''' adds a record by typing into the "*" row. Mono's DataGridView adds the bound row as soon as
''' the "*" row is entered and, when the first cell's edit ends, moves on to a fresh "*" row and
''' cancels the row just typed: with two rows in the table that ends the program, otherwise it
''' leaves blank rows in the table. Under Mono this grid takes the row as Windows does: the row
''' joins the table when typing starts in the "*" row, each cell is written to it when its edit
''' ends, and a new row left as blank as it came is taken out again.
''' </summary>
Public Class Cls_EntryGrid
    Inherits DataGridView

    ' The row that typing in the "*" row added, while the cursor stays on it.
    Private rwNew As DataRow

    Private ReadOnly Property Manager() As CurrencyManager
        Get
            If Not bMono OrElse DataSource Is Nothing OrElse BindingContext Is Nothing Then Return Nothing
            Return CType(BindingContext(DataSource, DataMember), CurrencyManager)
        End Get
    End Property

    Private Shared Function IsBlank(ByVal rw As DataRow) As Boolean
        For Each o As Object In rw.ItemArray
            If Not IsDBNull(o) AndAlso o.ToString() <> "" Then Return False
        Next
        Return True
    End Function

    ' Mono adds the bound row here, on entering the "*" row; OnCellBeginEdit adds it on typing.
    Protected Overrides Sub OnUserAddedRow(ByVal e As DataGridViewRowEventArgs)
        If Not bMono Then MyBase.OnUserAddedRow(e)
    End Sub

    Protected Overrides Sub OnCellBeginEdit(ByVal e As DataGridViewCellCancelEventArgs)
        Dim dv As DataView = Nothing
        If Manager IsNot Nothing AndAlso Rows(e.RowIndex).IsNewRow AndAlso Rows(e.RowIndex).DataBoundItem Is Nothing Then dv = TryCast(Manager.List, DataView)
        If dv Is Nothing Then
            MyBase.OnCellBeginEdit(e)
            Return
        End If
        ' The table's new row shows just above the "*" row, and the edit moves to it.
        e.Cancel = True
        rwNew = dv.Table.NewRow()
        dv.Table.Rows.Add(rwNew)
        CurrentCell = Rows(NewRowIndex - 1).Cells(e.ColumnIndex)
        BeginEdit(True)
    End Sub

    ' Mono binds the grid again when its handle is made (its tab first shown) and makes its columns
    ' anew: they keep the widths and hidden columns the form gave them before.
    Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
        Dim cols() As DataGridViewColumn = Columns.Cast(Of DataGridViewColumn)().ToArray()
        MyBase.OnHandleCreated(e)
        For Each c As DataGridViewColumn In cols
            If bMono AndAlso Columns.Contains(c.Name) AndAlso Columns(c.Name) IsNot c Then Columns(c.Name).Visible = c.Visible : Columns(c.Name).Width = c.Width
        Next
    End Sub

    ' A click gives the grid the keyboard focus, which a closed message box leaves nowhere under Mono.
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        If bMono Then Focus()
        MyBase.OnMouseDown(e)
    End Sub

    ' Escape on a new row left blank takes the row out, as on Windows.
    Protected Overrides Function ProcessDataGridViewKey(ByVal e As KeyEventArgs) As Boolean
        Dim bDone As Boolean = MyBase.ProcessDataGridViewKey(e)
        If e.KeyCode = Keys.Escape AndAlso rwNew IsNot Nothing AndAlso rwNew.RowState = DataRowState.Added AndAlso IsBlank(rwNew) Then rwNew.Delete() : rwNew = Nothing
        Return bDone
    End Function

    Protected Overrides Sub OnCellEndEdit(ByVal e As DataGridViewCellEventArgs)
        MyBase.OnCellEndEdit(e)
        If Manager IsNot Nothing Then Manager.EndCurrentEdit()
    End Sub

    Protected Overrides Function SetCurrentCellAddressCore(ByVal columnIndex As Integer, ByVal rowIndex As Integer, ByVal setAnchorCellAddress As Boolean, ByVal validateCurrentCell As Boolean, ByVal throughMouseClick As Boolean) As Boolean
        If Manager IsNot Nothing Then
            ' Mono moves the table's position to the "*" row, which the table lacks, and so makes
            ' the last row current instead; the position goes to that row first (not while a
            ' refill of the table has yet to reach the grid's rows).
            If rowIndex >= 0 AndAlso rowIndex = NewRowIndex AndAlso Rows.Count = Manager.Count + 1 AndAlso Manager.Position <> Manager.Count - 1 Then Manager.Position = Manager.Count - 1
            If rwNew IsNot Nothing AndAlso rowIndex <> CurrentCellAddress.Y AndAlso CurrentRow IsNot Nothing AndAlso TypeOf CurrentRow.DataBoundItem Is DataRowView AndAlso CType(CurrentRow.DataBoundItem, DataRowView).Row Is rwNew Then
                If IsCurrentCellInEditMode AndAlso Not EndEdit() Then Return False
                If rwNew.RowState = DataRowState.Added AndAlso IsBlank(rwNew) Then
                    ' Below a blank new row there is only the "*" row, so the cursor stays.
                    If rowIndex > CurrentCellAddress.Y Then Return False
                    rwNew.Delete()
                End If
                rwNew = Nothing
            End If
        End If
        Return MyBase.SetCurrentCellAddressCore(columnIndex, rowIndex, setAnchorCellAddress, validateCurrentCell, throughMouseClick)
    End Function
End Class

''' <summary>
''' A combo column of a grid whose cells show the DisplayMember of the stored value and store the
''' ValueMember of the picked item, as on Windows; Mono's combo cell shows the stored value and
''' stores the picked item's text.
''' </summary>
Public Class Cls_EntryComboColumn
    Inherits DataGridViewComboBoxColumn

    Public Sub New()
        CellTemplate = New Cls_EntryComboCell
    End Sub
End Class

Public Class Cls_EntryComboCell
    Inherits DataGridViewComboBoxCell

    ' The toMember field of the first list row whose fromMember field reads as v; v itself when none does.
    Private Function Lookup(ByVal v As Object, ByVal fromMember As String, ByVal toMember As String) As Object
        Dim tb As DataTable = TryCast(DataSource, DataTable)
        If Not bMono OrElse tb Is Nothing OrElse v Is Nothing OrElse IsDBNull(v) OrElse fromMember = "" OrElse toMember = "" Then Return v
        For Each rw As DataRow In tb.Rows
            If rw(fromMember).ToString() = v.ToString() Then Return rw(toMember)
        Next
        Return v
    End Function

    Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, ByVal valueTypeConverter As System.ComponentModel.TypeConverter, ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, ByVal context As DataGridViewDataErrorContexts) As Object
        Return MyBase.GetFormattedValue(Lookup(value, ValueMember, DisplayMember), rowIndex, cellStyle, valueTypeConverter, formattedValueTypeConverter, context)
    End Function

    Public Overrides Function ParseFormattedValue(ByVal formattedValue As Object, ByVal cellStyle As DataGridViewCellStyle, ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, ByVal valueTypeConverter As System.ComponentModel.TypeConverter) As Object
        Return Lookup(MyBase.ParseFormattedValue(formattedValue, cellStyle, formattedValueTypeConverter, valueTypeConverter), DisplayMember, ValueMember)
    End Function

    ' The list opens on the item of the stored value.
    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
        Dim cb As ComboBox = TryCast(DataGridView.EditingControl, ComboBox)
        If bMono AndAlso cb IsNot Nothing Then cb.SelectedIndex = cb.FindStringExact(Convert.ToString(initialFormattedValue))
    End Sub
End Class
