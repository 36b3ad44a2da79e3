''' <summary>
''' Lists the containers stored in hman_cont_det for the reference number and bl_no held in
''' sReferenceNo and sblno, and writes a new container status, cargo type or rack indicator to each
''' checked row. Loading the form calls SetGrid to fill lsUpdate. btUpdate builds one UPDATE per
''' checked item from whichever checkboxes are ticked, then calls SetGrid again. The status and
''' cargo combos are filled from lookup tables when they drop down, and the status combo's text is
''' cut back to its code when it loses focus. Header clicks sort the list through one
''' ListViewColumnSorter that remembers the column and direction between clicks.
''' </summary>
Public Class frmUpdateSDetail
    ''' <summary>
    ''' Each query method opens the shared SqlConn through Conn just before it runs and closes it
    ''' right after, so no connection stays open between events.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    Dim generat As New cls_generate
    ''' <summary>
    ''' Every query replaces sSQLrec, so its tables only ever hold the result of the most recent
    ''' query.
    ''' </summary>
    Dim sSQLrec As New DataSet()
    Dim dt As DataTable
    Dim dr As DataRow
    Dim AnyData() As String
    Dim wItem As ListViewItem
    Dim sCaseSelect As String = ""
    Dim sStr As String = ""

    ''' <summary>
    ''' One sorter lives for the whole life of the form, so a second click on the same header can
    ''' see the earlier direction and reverse it.
    ''' </summary>
    Private lvwColumnSorter As New ListViewColumnSorter
    ''' <summary>
    ''' Compares the text of one subitem with String.Compare and always sorts ascending. The
    ''' parameterless constructor sorts on column 0.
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
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
            Implements IComparer.Compare
            Dim returnVal As Integer = -1
            ' A column index past the item's subitem count throws here.
            returnVal = String.Compare(DirectCast(x, ListViewItem).SubItems(col).Text, _
                                       DirectCast(y, ListViewItem).SubItems(col).Text)
            Return returnVal
        End Function
    End Class


    ''' <summary>
    ''' Compares the text of the chosen column without regard to case and applies the chosen
    ''' direction. With the defaults (column 0, SortOrder.None) every pair compares equal.
    ''' </summary>
    Public Class ListViewColumnSorter
        Implements System.Collections.IComparer

        Private ColumnToSort As Integer
        Private OrderOfSort As System.Windows.Forms.SortOrder
        Private ObjectCompare As System.Collections.CaseInsensitiveComparer

        Public Sub New()
            ColumnToSort = 0

            OrderOfSort = SortOrder.None

            ObjectCompare = New System.Collections.CaseInsensitiveComparer
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim compareResult As Integer
            Dim listviewX As System.Windows.Forms.ListViewItem
            Dim listviewY As System.Windows.Forms.ListViewItem

            listviewX = CType(x, System.Windows.Forms.ListViewItem)
            listviewY = CType(y, System.Windows.Forms.ListViewItem)

            ' For "abc" against "ABD" this is negative. Ascending returns it unchanged, Descending
            ' turns it positive, and None returns 0.
            compareResult = ObjectCompare.Compare(listviewX.SubItems(ColumnToSort).Text, listviewY.SubItems(ColumnToSort).Text)

            If (OrderOfSort = SortOrder.Ascending) Then
                Return compareResult

            ElseIf (OrderOfSort = SortOrder.Descending) Then
                Return (-compareResult)

            Else
                Return 0
            End If
        End Function
        Public Property SortColumn() As Integer
            Set(ByVal Value As Integer)
                ColumnToSort = Value
            End Set
            Get
                SortColumn = ColumnToSort
            End Get
        End Property

        Public Property Order() As SortOrder
            Set(ByVal Value As SortOrder)
                OrderOfSort = Value
            End Set
            Get
                Order = OrderOfSort
            End Get
        End Property

    End Class
    Public Sub New()
        MyBase.New()

        'The InitializeComponent() call is required for Windows Forms designer support.
        Me.InitializeComponent()

    End Sub
    ''' <summary>
    ''' Key codes below 32 are control keys such as Back, Tab, Enter and Escape, and these close the
    ''' list. Any other key, including space and the arrow keys, opens it if it is not already open.
    ''' Returns no value.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As System.Windows.Forms.KeyEventArgs)
        'เลื่อน key จะเห็นค่าใน combo และ ctrl keyจะไม่แสดงค่าใน combo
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
    'Set dropdownlist   แบบแสดงทั้ง code + description	
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
        ' Binds the whole result table to the combo, so display_name is what the user sees and
        ' value_name becomes SelectedValue. Any exception is swallowed, which leaves the combo as
        ' it was, but the connection is still closed.
        Try
            SqlConn = Conn.OpenConnection("")
            'ทำการ Select ข้อมูล 
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            With cb_name
                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
                .DropDownWidth = 300              '// กำหนดความกว้างเท่ากับ 300 pixel (สามารถปรับตามความเหมาะสม)
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    'Set dropdownlist   แบบแสดง description	
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        ' Writes display_name of each row into the combo's text, so the last row wins. If there
        ' are no rows, the typed text is left untouched. Errors are swallowed after the connection
        ' is closed.
        Try
            Dim tb As New DataTable
            SqlConn = Conn.OpenConnection("")
            'ทำการ Select ข้อมูล 
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            tb = sSQLrec.Tables(table_name)
            For Each dr As DataRow In tb.Rows()
                cb_name.Text = dr(display_name).ToString
            Next
            With cb_name
                .ValueMember = display_name
            End With

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function


    'Set dropdownlist   แบบแสดง code + description	
    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal txt_name As TextBox, ByVal value_name As String)
        ' Like Set_Dropdown2, but it also copies value_name from the same last row into txt_name.
        Try
            Dim tb As New DataTable
            SqlConn = Conn.OpenConnection("")
            'ทำการ Select ข้อมูล 
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            tb = sSQLrec.Tables(table_name)
            For Each dr As DataRow In tb.Rows()
                cb_name.Text = dr(display_name).ToString
                txt_name.Text = dr(value_name).ToString
            Next

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    Private Sub frmUpdateBL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FocusOnDropDown(Me)
        txRefNo.Text = sReferenceNo

        txBlNo.Text = sblno

        ' Starting with every checkbox cleared means an update writes no column until the user
        ' ticks one.
        chkCargo.Checked = False
        chkCStatus.Checked = False

        cbCStatus.SelectedValue = ""
        cbCStatus.Text = ""

        cbSCargoType.SelectedValue = ""
        cbSCargoType.Text = ""

        SetGrid()
    End Sub
    ''' <summary>
    ''' Adds one item per container row. Column 0 is left blank beside the checkbox, column 1 is
    ''' bl_no, column 2 is the container number that btUpdate uses as its key, and column 3 is the
    ''' status. The list is cleared first so that reloading after an update adds no duplicates.
    ''' </summary>
    Private Sub SetGrid()
        ' Doubling each single quote keeps a value like O'Neil inside the literal as O''Neil.
        sStr = "Select * from hman_cont_det where reference_no = '" & Replace(sReferenceNo, "'", "''") & "' and bl_no = '" & Replace(sblno, "'", "''") & "'"
        SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(sStr, "t", SqlConn)
        dt = sSQLrec.Tables("t")
        Conn.CloseConnection(SqlConn)

        Dim sContNo As String = ""
        Dim sStatusGrid As String = ""

        lsUpdate.Items.Clear()
        For Each dr In dt.Rows
            sContNo = dr("container_no").ToString
            sStatusGrid = dr("container_status").ToString

            AnyData = New String() {"", sblno, sContNo, sStatusGrid}
            wItem = New ListViewItem(AnyData)
            lsUpdate.Items.Add(wItem)
        Next
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub btUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUpdate.Click
        Dim sStr As String = ""
        Dim sST As String = ""
        Dim sSC As String = ""
        Dim sWhere As String = ""
        Dim bUpdated As Boolean = False

        If lsUpdate.Items.Count > 0 Then
            For x As Integer = 0 To lsUpdate.Items.Count - 1
                sStr = ""
                sST = ""
                sSC = ""

                ' sWhere is rebuilt for each item so that container filters from earlier items do
                ' not pile up.
                sWhere = " where reference_no = '" & Replace(sReferenceNo, "'", "''") & "' and bl_no = '" & Replace(sblno, "'", "''") & "'"

                'ถ้ามี controller ติ๊ก ถึงจะเข้าฟังก์ชั่น
                If lsUpdate.Items(x).Checked = True Then
                    SqlConn = Conn.OpenConnection("")

                    sST = "Update hman_cont_det Set "

                    ' Each ticked checkbox adds one "column = 'value'" pair, and only the first
                    ' pair has no leading comma. For example, ticking status and rack gives
                    ' "container_status = 'F',rack_indicator = 'Y'".
                    If chkCStatus.Checked = True Then
                        If sSC = "" Then
                            sSC = "container_status = '" & Replace(cbCStatus.Text, "'", "''") & "'"
                        Else
                            sSC = sSC & ",container_status = '" & Replace(cbCStatus.Text, "'", "''") & "'"
                        End If
                    End If

                    sWhere = sWhere & " and container_no = '" & Replace(lsUpdate.Items(x).SubItems(2).Text, "'", "''") & "'"

                    ' Writes the bound CARGOTYPE_CODE from SelectedValue, not the description the
                    ' user sees. The pair is skipped when nothing is selected.
                    If chkCargo.Checked = True AndAlso cbSCargoType.SelectedValue IsNot Nothing Then
                        If sSC = "" Then
                            sSC = "cargo_type = '" & Replace(cbSCargoType.SelectedValue.ToString, "'", "''") & "'"
                        Else
                            sSC = sSC & ",cargo_type = '" & Replace(cbSCargoType.SelectedValue.ToString, "'", "''") & "'"
                        End If
                    End If

                    If chkRack.Checked = True Then
                        If sSC = "" Then
                            sSC = "rack_indicator = '" & Replace(txRackInd.Text, "'", "''") & "'"
                        Else
                            sSC = sSC & ",rack_indicator = '" & Replace(txRackInd.Text, "'", "''") & "'"
                        End If
                    End If

                    sWhere = sWhere & " and container_no = '" & Replace(lsUpdate.Items(x).SubItems(2).Text, "'", "''") & "'"

                    ' For example: "Update hman_cont_det Set container_status = 'F' where
                    ' reference_no = 'R1' and bl_no = 'B1' and container_no = 'C1' …".
                    sStr = sST & sSC & sWhere

                    ' With no checkbox ticked, sSC is empty, so no statement is sent. bUpdated
                    ' only becomes true once a statement has gone out, so the message appears only
                    ' when at least one row was written.
                    If sSC <> "" Then
                        Conn.Update_Insert_Delete_Data(sStr, SqlConn)
                        bUpdated = True
                    End If
                    Conn.CloseConnection(SqlConn)
                End If
            Next
            If bUpdated Then MsgBox("Update Successful")

            ' The inputs are reset only when the list had items. The grid is reloaded either way
            ' so it shows what the database now holds.
            chkCargo.Checked = False
            chkCStatus.Checked = False
            chkRack.Checked = False

            cbCStatus.SelectedValue = ""
            cbSCargoType.SelectedValue = ""
            txRackInd.Text = ""
        End If

        Call SetGrid()
    End Sub

    Private Sub btAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAll.Click
        For x As Integer = 0 To lsUpdate.Items.Count - 1
            lsUpdate.Items(x).Checked = True
        Next
    End Sub


    Private Sub btDeall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDeall.Click
        For x As Integer = 0 To lsUpdate.Items.Count - 1
            lsUpdate.Items(x).Checked = False
        Next
    End Sub

    Private Sub cbCStatus_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCStatus.DropDown
        Dim str_sql As String = ""

        ' The Show column joins code and description, for example "F | Full". The Leave and
        ' LostFocus handlers split this on "|" to get back the code.
        str_sql = " Select STATUS+' | '+STATUS_DESC    as Show,STATUS  from container_status "
        Set_Dropdown(str_sql, "container_status", cbCStatus, "Show", "STATUS")
    End Sub

    Private Sub cbCStatus_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbCStatus.KeyDown
        DDLshowlist(cbCStatus, e)
    End Sub
    Private Sub cbCStatus_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCStatus.Leave
        Dim str_sql As String = ""
        ' temp(0) is the text before the first "|". For "F | Full" it is "F " with the trailing
        ' space kept. If the lookup returns a row, the combo text becomes that STATUS value.
        Dim temp() As String = Split(cbCStatus.Text, "|")

        str_sql = " Select STATUS from container_status where STATUS = '" & Replace(temp(0), "'", "''") & "'"
        Set_Dropdown2(str_sql, "container_status", cbCStatus, "STATUS")

    End Sub
    Private Sub cbCStatus_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCStatus.LostFocus
        Dim str_sql As String = ""
        Dim temp() As String = Split(cbCStatus.Text, "|")

        str_sql = " Select STATUS from container_status where STATUS = '" & Replace(temp(0), "'", "''") & "'"
        Set_Dropdown2(str_sql, "container_status", cbCStatus, "STATUS")

    End Sub

    Private Sub cbSCargoType_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSCargoType.DropDown
        Dim str_sql As String = ""
        ' The query only runs while the text is empty, so once a cargo type is chosen, the binding
        ' and selection stay as they are.
        If cbSCargoType.Text = "" Then
            str_sql = " Select CARGOTYPE_DESC as Show,CARGOTYPE_CODE  from cargo_type "
            Set_Dropdown(str_sql, "cargo_type", cbSCargoType, "Show", "CARGOTYPE_CODE")
        End If
    End Sub

    Private Sub lsUpdate_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsUpdate.ColumnClick
        ' The sorter is attached here, not at load, so the list keeps its load order until the
        ' first header click.
        lsUpdate.ListViewItemSorter = lvwColumnSorter
        ' On the first click on column 0, the order is None and not Ascending, so the else branch
        ' sets it to Ascending. A second click on that column flips it to Descending. A click on
        ' any other column switches to that column and starts at Ascending.
        If (e.Column = lvwColumnSorter.SortColumn) Then
            ' Reverse the current sort direction for this column.
            'เช็คทิศทาง Sort ถ้าขึ้นอยู่เรียงลง ถ้าลงเรียงขึ้น
            If (lvwColumnSorter.Order = SortOrder.Ascending) Then
                lvwColumnSorter.Order = SortOrder.Descending
            Else
                lvwColumnSorter.Order = SortOrder.Ascending
            End If
        Else
            ' Set the column number that is to be sorted; and set the sort order to ascending by default.
            'ค่า Col ที่จะ sort
            lvwColumnSorter.SortColumn = e.Column
            lvwColumnSorter.Order = SortOrder.Ascending
        End If

        ' Perform the sort with these new sort options.
        'ร่าย sort
        Me.lsUpdate.Sort()
    End Sub
End Class
