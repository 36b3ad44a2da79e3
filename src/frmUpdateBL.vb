' Lets the user bulk-edit the BL rows of table hman_bl_edi that share the reference number held in
' sReferenceNo. On load, SetGrid fills the checkable list view lsUpdate with one row per BL. The
' user checks rows by hand, with the all/none buttons, or by entering a first and last BL number,
' which checks every BL in that range. Each field checkbox (chkPOL, chkShed and so on) picks a
' column to overwrite with the value in its input control, and btUpdate sends one UPDATE per
' checked row and then reloads the grid. Lookup combo boxes fill from code tables when dropped
' down, port text boxes open fromPort on F3, and every query opens and closes SqlConn around
' itself.
Imports System
Imports System.Data
Imports System.Data.SqlClient

Public Class frmUpdateBL

    ''' <summary>
    ''' Database helper used by every query here; each caller opens SqlConn through it before a
    ''' query and closes it right after.
    ''' </summary>
    Private Conn As New Cls_connection(StrConn)
    Private generat As New cls_generate
    ''' <summary>
    ''' Receives the result of every SelectDataset call in this form, so each query replaces the
    ''' previous one's data.
    ''' </summary>
    Private sSQLrec As New DataSet
    ''' <summary>
    ''' dt and dr are shared by SetGrid and SetCheckBl, each of which reloads them from its own
    ''' query before looping.
    ''' </summary>
    Private dt As DataTable
    Private dr As DataRow
    ''' <summary>
    ''' Column values for one list view row; rebuilt for each row in SetGrid.
    ''' </summary>
    Private AnyData() As String
    Private wItem As ListViewItem
    Private sCaseSelect As String = ""
    Private sStr As String = ""

#Region "DDL Methods"
    ''' <summary>
    ''' Opens or closes a combo's drop list as the user types. Key codes below 32 (control keys such
    ''' as Enter, Tab, Escape, Backspace) call DropList with False; any other key calls DropList
    ''' with True, but only when the list is not already open. Declared as a Function but returns
    ''' nothing, so callers ignore the result.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As System.Windows.Forms.KeyEventArgs)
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
#End Region

    Private Function SqlText(ByVal sValue As String) As String
        ' Doubles each single quote so a value can sit inside a quoted SQL literal, e.g. O'Neil
        ' becomes O''Neil.
        Return Replace(sValue, "'", "''")
    End Function

#Region "Feeding Data"

    '-----Set DDL-----
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
        ' Binds the combo to the query result: the list shows display_name and SelectedValue
        ' returns value_name. Any exception is swallowed after closing the connection, leaving the
        ' combo as it was.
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
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        ' Used after a combo loses focus to replace its text with the code found by the query.
        ' Each row overwrites Text, so the last row wins; with no rows the typed text is left
        ' unchanged. Errors are swallowed after closing the connection.
        Try
            Dim dtwiz As DataTable = New DataTable
            Dim rowwiz As DataRow
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dtwiz = sSQLrec.Tables(table_name)
            For Each rowwiz In dtwiz.Rows
                cb_name.Text = rowwiz.Item(display_name).ToString
            Next
            With cb_name
                .ValueMember = display_name
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal txt_name As TextBox, ByVal value_name As String)
        ' Like Set_Dropdown2 but also copies value_name into a text box; again the last row's
        ' values are kept and an empty result changes nothing.
        Try
            Dim dtwiz As DataTable = New DataTable
            Dim rowwiz As DataRow
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dtwiz = sSQLrec.Tables(table_name)
            For Each rowwiz In dtwiz.Rows
                cb_name.Text = rowwiz.Item(display_name).ToString
                txt_name.Text = rowwiz.Item(value_name).ToString
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

#End Region

    Private Sub frmUpdateBL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' FocusOnDropDown is applied to the whole form before the grid is loaded.
        FocusOnDropDown(Me)

        txRefNo.Text = sReferenceNo

        'Set Data in grid

        SetGrid()

    End Sub

    Private Sub SetGrid()

        ' CAST to int orders sequence numbers numerically, so "10" follows "9" rather than "1".
        sStr = "Select * from hman_bl_edi where reference_no = '" & SqlText(sReferenceNo) & "' order by CAST(seq_no AS int)"
        SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(sStr, "t", SqlConn)
        Conn.CloseConnection(SqlConn)

        dt = sSQLrec.Tables("t")

        ' Holds this row's values, put into list view columns in the same order as they are
        ' declared below: BL, POL, shed, delivery place, cargo type, cargo movement.
        Dim sbl As String = ""
        Dim spol As String = ""
        Dim sshed As String = ""
        Dim sdel As String = ""
        Dim ssc As String = ""
        Dim sct As String = ""

        lsUpdate.Items.Clear()

        For Each dr In dt.Rows

            sbl = dr.Item("bl_no").ToString
            spol = dr.Item("pol").ToString
            sshed = dr.Item("shed_no").ToString
            sdel = dr.Item("delivery_place").ToString
            sct = dr.Item("cargo_type").ToString
            ssc = dr.Item("cargo_movment").ToString
            ' Column 0 is left blank and the BL number goes in column 1; btUpdate and SetCheckBl
            ' read the BL from SubItems(1). New String(6) holds seven elements, indices 0 to 6.
            AnyData = New String(6) {"", sbl, spol, sshed, sdel, sct, ssc}
            wItem = New ListViewItem(AnyData)
            lsUpdate.Items.Add(wItem)

        Next

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub btUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btUpdate.Click

        ' With an empty list nothing is updated and the inputs are not cleared, but the grid is
        ' still reloaded at the end.
        If lsUpdate.Items.Count > 0 Then

            Dim i As Integer
            Dim sSQL As String
            Dim sUpdate As String
            Dim sAdd As String
            Dim sWhere As String
            Dim bUpdated As Boolean = False

            For i = 0 To lsUpdate.Items.Count - 1

                ' The SET list and WHERE clause are reset for every row, so each checked row gets
                ' its own statement built from the same field choices.
                sSQL = ""
                sUpdate = ""
                sAdd = ""
                sWhere = " where reference_no = '" & SqlText(sReferenceNo) & "' "

                ' Unchecked rows are skipped without opening a connection.
                If lsUpdate.Items(i).Checked = True Then
                    SqlConn = Conn.OpenConnection("")

                    sUpdate = "Update hman_bl_edi Set "

                    ' Each checked field adds "column = 'value'", with a comma before it unless it
                    ' is the first. For example, with chkPOL and chkShed checked, txPOL "BKK" and
                    ' cbShed "A1", sAdd becomes pol = 'BKK',shed_no = 'A1'.
                    If Me.chkPOL.Checked = True Then
                        If sAdd = "" Then
                            sAdd = "pol = '" & SqlText(txPOL.Text) & "'"
                        Else
                            sAdd += ",pol = '" & SqlText(txPOL.Text) & "'"
                        End If
                    End If

                    If Me.chkPOD.Checked = True Then
                        If sAdd = "" Then
                            sAdd = "port_of_discharge = '" & SqlText(txPOD.Text) & "'"
                        Else
                            sAdd += ",port_of_discharge = '" & SqlText(txPOD.Text) & "'"
                        End If
                    End If

                    If Me.chkShed.Checked = True Then
                        If sAdd = "" Then
                            sAdd = "shed_no = '" & SqlText(cbShed.Text) & "'"
                        Else
                            sAdd += ",shed_no = '" & SqlText(cbShed.Text) & "'"
                        End If
                    End If

                    If Me.chkDel.Checked = True Then
                        If sAdd = "" Then
                            sAdd = "delivery_place = '" & SqlText(txDel.Text) & "'"
                        Else
                            sAdd += ",delivery_place = '" & SqlText(txDel.Text) & "'"
                        End If
                    End If

                    If Me.chkUnit.Checked = True Then
                        If sAdd = "" Then
                            sAdd = "pkg_unit = '" & SqlText(cbUnit.Text) & "'"
                        Else
                            sAdd += ",pkg_unit = '" & SqlText(cbUnit.Text) & "'"
                        End If
                    End If

                    If Me.chkGUnit.Checked = True Then
                        If sAdd = "" Then
                            ' The weight unit is read from the combo named ss.
                            sAdd = "wt_unit = '" & SqlText(ss.Text) & "'"
                        Else
                            sAdd += ",wt_unit = '" & SqlText(ss.Text) & "'"
                        End If
                    End If

                    ' Cargo type writes the combo's SelectedValue (the code bound by
                    ' Set_Dropdown), not its text; blank text writes an empty string instead.
                    If Me.chkCargo.Checked = True Then
                        If Trim(cbCargoType.Text) <> "" Then
                            If sAdd = "" Then
                                ' SelectedValue is concatenated without passing through SqlText.
                                sAdd = "cargo_type = '" + cbCargoType.SelectedValue + "'"
                            Else
                                sAdd = sAdd + ",cargo_type = '" + cbCargoType.SelectedValue + "'"
                            End If
                        Else
                            If sAdd = "" Then
                                sAdd = "cargo_type = ''"
                            Else
                                sAdd += ",cargo_type = ''"
                            End If
                        End If
                    End If

                    ' Same rule as cargo type: the bound code when text is present, otherwise an
                    ' empty string.
                    If Me.chkMovement.Checked = True Then
                        If Trim(cbMovement.Text) <> "" Then
                            If sAdd = "" Then
                                sAdd = "cargo_movment = '" + cbMovement.SelectedValue + "'"
                            Else
                                sAdd = sAdd + ",cargo_movment = '" + cbMovement.SelectedValue + "'"
                            End If
                        Else
                            If sAdd = "" Then
                                sAdd = "cargo_movment = ''"
                            Else
                                sAdd += ",cargo_movment = ''"
                            End If
                        End If
                    End If

                    ' With no field checked, the message appears once for each checked row and
                    ' nothing is sent.
                    If Trim(sAdd) = "" Then
                        MsgBox("ยังไม่ได้เลือก Field ที่ต้องการ Update กรุณาเลือกก่อน")
                        Conn.CloseConnection(SqlConn)
                    Else
                        ' The row is matched by reference number and the BL number from column 1,
                        ' so every stored row with that BL under this reference is updated.
                        sWhere = sWhere & " and bl_no = '" & SqlText(lsUpdate.Items(i).SubItems(1).Text) & "'"
                        sSQL = sUpdate & sAdd & sWhere

                        Conn.Update_Insert_Delete_Data(sSQL, SqlConn)
                        ' Set only after a statement is sent, so the success message means at
                        ' least one UPDATE ran.
                        bUpdated = True
                        Conn.CloseConnection(SqlConn)
                    End If
                End If
            Next

            If bUpdated Then MsgBox("Update Successful")

            ' Clears every field checkbox and input so the next update starts with nothing
            ' selected.
            Me.chkPOL.Checked = False
            Me.chkDel.Checked = False
            Me.chkGUnit.Checked = False
            Me.chkShed.Checked = False
            Me.chkUnit.Checked = False
            Me.chkCargo.Checked = False
            cbShed.SelectedValue = ""
            cbShed.Text = ""
            Me.chkMovement.Checked = False
            Me.chkPOD.Checked = False
            ss.SelectedValue = ""
            ss.Text = ""
            cbUnit.SelectedValue = ""
            cbUnit.Text = ""
            cbCargoType.SelectedValue = ""
            cbCargoType.Text = ""
            txDel.Text = ""
            txPOL.Text = ""
            cbMovement.SelectedValue = ""
            txPOD.Text = ""

        End If
        ' Reloads the grid from the database; this also drops every row's checked state.
        SetGrid()
    End Sub

    Private Sub cbShed_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed.DropDown
        Dim sSQL As String = ""

        ' Each entry shows "code | name" while SelectedValue holds the code alone.
        sSQL = " Select lodgement_code+' | '+lodgement_name as Show,lodgement_code " & _
               " from port_lodgement "

        Set_Dropdown(sSQL, "port_lodgement", cbShed, "Show", "lodgement_code")
    End Sub
    Private Sub cbShed_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbShed.KeyDown
        DDLshowlist(cbShed, e)
    End Sub
    Private Sub cbShed_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed.LostFocus
        Dim sSQL As String = ""
        Dim sArrSp() As String
        ' Keeps the text before the first "|", e.g. "A1 | Main shed" gives "A1 " with a trailing
        ' space. SQL Server ignores trailing spaces when comparing with =, so the code still
        ' matches. Text without "|" is used whole.
        sArrSp = Split(cbShed.Text, "|")

        sSQL = " Select lodgement_code from port_lodgement" & _
               " where lodgement_code = '" & SqlText(sArrSp(0)) & "'"

        ' If the code exists, the combo's text becomes the bare code; otherwise the typed text
        ' stays.
        Set_Dropdown2(sSQL, "port_lodgement", cbShed, "lodgement_code")
    End Sub

    Private Sub cbUnit_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbUnit.DropDown
        Dim sSQL As String = ""
        sSQL = " Select unit_code+' | '+unit_name as Show,unit_code " & _
               " from unit "

        Set_Dropdown(sSQL, "unit", cbUnit, "Show", "unit_code")
    End Sub
    Private Sub cbUnit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbUnit.KeyDown
        DDLshowlist(cbUnit, e)
    End Sub
    ''' <summary>
    ''' Leave and LostFocus both run the same lookup when focus moves away from cbUnit.
    ''' </summary>
    Private Sub cbUnit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbUnit.Leave
        Dim sSQL As String = ""
        Dim sArrSp() As String
        sArrSp = Split(cbUnit.Text, "|")

        sSQL = " Select unit_code from unit where unit_code = '" & SqlText(sArrSp(0)) & "'"

        Set_Dropdown2(sSQL, "unit", cbUnit, "unit_code")
    End Sub
    Private Sub cbUnit_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbUnit.LostFocus
        Dim sSQL As String = ""
        Dim sArrSp() As String
        sArrSp = Split(cbUnit.Text, "|")

        sSQL = " Select unit_code from unit where unit_code = '" & SqlText(sArrSp(0)) & "'"

        Set_Dropdown2(sSQL, "unit", cbUnit, "unit_code")
    End Sub

    Private Sub btAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAll.Click
        Dim i As Integer
        For i = 0 To lsUpdate.Items.Count - 1
            lsUpdate.Items.Item(i).Checked = True
        Next
    End Sub

    Private Sub btDeall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDeall.Click
        Dim i As Integer
        For i = 0 To lsUpdate.Items.Count - 1
            lsUpdate.Items.Item(i).Checked = False
        Next
    End Sub

    Private Sub cbCargoType_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCargoType.DropDown
        Dim sSQL As String = ""
        sSQL = " Select CARGOTYPE_DESC as Show,CARGOTYPE_CODE " & _
               " from cargo_type "

        Set_Dropdown(sSQL, "cargo_type", cbCargoType, "Show", "CARGOTYPE_CODE")
    End Sub

    Private Sub cbCargoType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbCargoType.KeyDown
        DDLshowlist(cbCargoType, e)
    End Sub

    Private Sub cbBLFirst_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbBLFirst.DropDown
        Dim sSQL As String = ""

        ' DISTINCT lists each BL once, even when several rows share it.
        sSQL = " Select distinct bl_no from hman_bl_edi" & _
               " where reference_no = '" & SqlText(sReferenceNo) & "' "

        Set_Dropdown(sSQL, "bl_nof", cbBLFirst, "bl_no", "bl_no")
    End Sub
    Private Sub cbBLFirst_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbBLFirst.KeyDown
        DDLshowlist(cbBLFirst, e)
    End Sub

    Private Sub cbBLLast_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbBLLast.DropDown
        Dim sSQL As String = ""

        sSQL = " Select distinct bl_no from hman_bl_edi" & _
               " where reference_no = '" & SqlText(sReferenceNo) & "' "

        Set_Dropdown(sSQL, "bl_nof", cbBLLast, "bl_no", "bl_no")
    End Sub
    Private Sub cbBLLast_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbBLLast.KeyDown
        DDLshowlist(cbBLLast, e)
    End Sub

    Private Sub SetCheckBl()
        Dim sblno As String
        Dim i As Integer

        ' BETWEEN compares BL numbers as strings and includes both ends. If the first number sorts
        ' after the last, no rows come back and nothing is checked.
        sStr = "Select * from hman_bl_edi where reference_no = '" & _
                SqlText(sReferenceNo) & "' and " & _
                "(bl_no between ('" & SqlText(cbBLFirst.Text) & "') and ('" & _
                SqlText(cbBLLast.Text) & "')) order by bl_no "

        SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(sStr, "t", SqlConn)
        Conn.CloseConnection(SqlConn)

        dt = sSQLrec.Tables("t")

        sblno = ""
        For Each dr In dt.Rows

            sblno = dr.Item("bl_no").ToString

            ' Column 1 is compared because the item text in column 0 is blank and the BL number
            ' sits in column 1. Every search starts again from row 0.
            For i = 0 To lsUpdate.Items.Count - 1
                If lsUpdate.Items(i).SubItems(1).Text = sblno Then lsUpdate.Items(i).Checked = True
            Next

        Next
    End Sub

    Private Sub cbBLFirst_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbBLFirst.Leave
        ' Runs only when both ends of the range are filled. All rows are unchecked first, so only
        ' the new range stays checked.
        If Trim(cbBLFirst.Text) <> "" And Trim(cbBLLast.Text) <> "" Then
            btDeall_Click(sender, e)
            SetCheckBl()
        End If
    End Sub

    Private Sub cbBLLast_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbBLLast.Leave
        If Trim(cbBLFirst.Text) <> "" And Trim(cbBLLast.Text) <> "" Then
            btDeall_Click(sender, e)
            SetCheckBl()
        End If
    End Sub


#Region "Sorting Listview"

    Private Sub lsUpdate_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsUpdate.ColumnClick

        ' Clicking the same column again flips between ascending and descending order; clicking a
        ' new column sorts it ascending.
        lsUpdate.ListViewItemSorter = lvwColumnSorter

        If e.Column = lvwColumnSorter.SortColumn Then
            If lvwColumnSorter.Order = SortOrder.Ascending Then
                lvwColumnSorter.Order = SortOrder.Descending
            Else
                lvwColumnSorter.Order = SortOrder.Ascending
            End If
        Else
            lvwColumnSorter.SortColumn = e.Column
            lvwColumnSorter.Order = SortOrder.Ascending
        End If
        lsUpdate.Sort()
    End Sub

    ''' <summary>
    ''' A single sorter is kept for the form, so the last column and order are remembered between
    ''' clicks.
    ''' </summary>
    Private lvwColumnSorter As New ListViewColumnSorter()

    ''' <summary>
    ''' Sorts list view rows by the text of one column. Comparison is case-insensitive and textual,
    ''' so "10" sorts before "9".
    ''' </summary>
    Public Class ListViewColumnSorter : Implements IComparer

        Private ColumnToSort As Integer

        Private OrderOfSort As SortOrder

        Private ObjectCompare As CaseInsensitiveComparer

        Public Sub New()

            ColumnToSort = 0

            ' With order None, Compare returns 0 for every pair, so rows keep no defined order
            ' until a column is clicked.
            OrderOfSort = System.Windows.Forms.SortOrder.None

            ObjectCompare = New CaseInsensitiveComparer()

        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

            Dim compareResult As Integer

            Dim listviewX As ListViewItem, listviewY As ListViewItem

            listviewX = CType(x, ListViewItem)
            listviewY = CType(y, ListViewItem)

            compareResult = ObjectCompare.Compare(listviewX.SubItems(ColumnToSort).Text, listviewY.SubItems(ColumnToSort).Text)

            If OrderOfSort = SortOrder.Ascending Then
                Return compareResult
            ElseIf OrderOfSort = SortOrder.Descending Then
                ' Descending order negates the ascending result.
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
    ''' Compares one column's text using String.Compare, which is case-sensitive and culture-aware,
    ''' always in ascending order.
    ''' </summary>
    Public Class ListViewItemComparer : Implements IComparer

        Private col As Integer

        Public Sub New()

            col = 0

        End Sub
        Public Sub New(ByVal column As Integer)

            col = column

        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

            Dim returnVal As Integer = -1

            returnVal = [String].Compare(DirectCast(x, ListViewItem).SubItems(col).Text, _
                        DirectCast(y, ListViewItem).SubItems(col).Text)

            Return returnVal
        End Function
    End Class

#End Region

    Private Sub cbMovement_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMovement.DropDown
        Dim sSQL As String = ""
        sSQL = " Select CARGOMOVE_DESC as Show,CARGOMOVE_CODE " & _
               " from cargo_movement "

        Set_Dropdown(sSQL, "cargo_movement", cbMovement, "Show", "CARGOMOVE_CODE")
    End Sub

    Private Sub cbMovement_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbMovement.KeyDown
        DDLshowlist(cbMovement, e)
    End Sub

    Private Sub txDel_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txDel.KeyDown
        ' F3 passes the trimmed text to fromPort through sPortcase, shows it modally, then copies
        ' whatever it left in sPort into the box. If sPort is empty the box is cleared.
        If e.KeyCode = Keys.F3 Then
            sPortcase = Trim(txDel.Text)
            fromPort.ShowDialog()
            txDel.Text = sPort
        End If
        ' Cleared after every key, so a value left from one lookup is not carried into the next.
        sPort = ""
    End Sub

    Private Sub txPOL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txPOL.KeyDown
        If e.KeyCode = Keys.F3 Then
            sPortcase = Trim(txPOL.Text)
            fromPort.ShowDialog()
            txPOL.Text = sPort
        End If
        sPort = ""
    End Sub

    Private Sub txPOD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txPOD.KeyDown
        If e.KeyCode = Keys.F3 Then
            sPortcase = Trim(txPOD.Text)
            fromPort.ShowDialog()
            txPOD.Text = sPort
        End If
        sPort = ""
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The button runs the F3 lookup by raising the key handler with a made-up F3 key event.
        txPOD_KeyDown(txPOD, New KeyEventArgs(Keys.F3))
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        txPOL_KeyDown(txPOL, New KeyEventArgs(Keys.F3))
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        txDel_KeyDown(txDel, New KeyEventArgs(Keys.F3))
    End Sub

End Class
