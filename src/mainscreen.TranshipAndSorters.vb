' Searches transhipment EDI records by document type (TSHIP, TGDS or CANCEL), building a WHERE
' clause from the filter controls and passing the query to helpers that fill the result lists.
' Selecting a result row loads its detail and the matching response_msg rows, ordered by part of
' the response file name. Double-clicking a row stores its reference in the shared sReferenceNo,
' closes the other MDI children and opens the form for that document type. Cancel lists on the
' export and import screens follow the same click and double-click pattern with their own
' controls. Two nested comparers compare ListView items by the text of one column: one
' case-sensitive and ascending only, the other case-insensitive with a settable column and
' direction.
Partial Public Class mainscreen
    Inherits System.Windows.Forms.Form

    Private Sub btTran_Click(sender As System.Object, e As System.EventArgs) Handles btTran.Click
        ' All three lists are cleared before validation, so an empty doc type still leaves them
        ' blank.
        lsSelectT.Items.Clear()
        lsDetailT.Items.Clear()
        lsResponseT.Items.Clear()
        ' No query runs until a doc type is chosen; focus goes back to the combo box.
        If cbTypeT.Text = "" Then
            MsgBox("กรุณาเลือก DocType ก่อนทำการค้นหาข้อมูล")
            cbTypeT.Select()
            Exit Sub
        End If
        ' Conditions accumulate here; each filter begins with " where " if none came before,
        ' otherwise " and ". For TSHIP with indicator A and reference 12 it becomes " where
        ' ProcessingIndicator = 'A' and ReferenceNo Like '%12%'".
        Dim sQueryT As String = ""
        If cbTypeT.Text <> "CANCEL" Then
            If cbIndicator.Text <> "" Then
                If sQueryT = "" Then
                    ' Doubling single quotes keeps typed text inside the SQL string literal; the
                    ' same is done for every filter below.
                    sQueryT = " where ProcessingIndicator = '" & cbIndicator.Text.Replace("'", "''") & "'"
                Else
                End If
            End If
        End If
        ' The cancel table names its reference column reference_no, while the TSHIP and TGDS
        ' tables use ReferenceNo.
        If cbTypeT.Text = "CANCEL" Then
            If txRef.Text <> "" Then
                If sQueryT = "" Then
                    sQueryT = " where reference_no Like '%" & txRef.Text.Replace("'", "''") & "%'"
                Else
                    sQueryT = sQueryT & " and reference_no Like '%" & txRef.Text.Replace("'", "''") & "%'"
                End If
            End If
        Else
            If txRef.Text <> "" Then
                If sQueryT = "" Then
                    sQueryT = " where ReferenceNo Like '%" & txRef.Text.Replace("'", "''") & "%'"
                Else
                    sQueryT = sQueryT & " and ReferenceNo Like '%" & txRef.Text.Replace("'", "''") & "%'"
                End If
            End If
        End If
        ' The second number box filters a different column per type: tship_dec_no, TGDS_NO or
        ' received_ctrn_no.
        If cbTypeT.Text = "TSHIP" Then
            If txTSHIPNO.Text <> "" Then
                If sQueryT = "" Then
                    sQueryT = " where tship_dec_no Like '%" & txTSHIPNO.Text.Replace("'", "''") & "%'"
                Else
                    sQueryT = sQueryT & " and tship_dec_no Like '%" & txTSHIPNO.Text.Replace("'", "''") & "%'"
                End If
            End If
            StrSqlControl = "Select * from tship_edi " & sQueryT
            StrSqlControl = StrSqlControl & " Order By ReferenceNo desc"
        ElseIf cbTypeT.Text = "TGDS" Then
            If txTSHIPNO.Text <> "" Then
                If sQueryT = "" Then
                    sQueryT = " where TGDS_NO Like '%" & txTSHIPNO.Text.Replace("'", "''") & "%'"
                Else
                    sQueryT = sQueryT & " and TGDS_NO Like '%" & txTSHIPNO.Text.Replace("'", "''") & "%'"
                End If
            End If
            StrSqlControl = "Select * from tgds_edi " & sQueryT
            StrSqlControl = StrSqlControl & " Order By ReferenceNo desc"
        ElseIf cbTypeT.Text = "CANCEL" Then
            If txTSHIPNO.Text <> "" Then
                If sQueryT = "" Then
                    sQueryT = " where received_ctrn_no Like '%" & txTSHIPNO.Text.Replace("'", "''") & "%'"
                Else
                    sQueryT = sQueryT & " and received_ctrn_no Like '%" & txTSHIPNO.Text.Replace("'", "''") & "%'"
                End If
            End If
            StrSqlControl = "Select * from cancel_edi " & sQueryT
            StrSqlControl = StrSqlControl & " Order By reference_no desc"
        End If

        ' Cancel results go to lsCancelT and the other types to lsSelectT, so visibility is
        ' switched to show only the list being filled.
        If cbTypeT.Text = "CANCEL" Then
            lsCancelT.Visible = True
            lsSelectT.Visible = False
            Setdata_byRefCancel(StrSqlControl, "3", lsCancelT)
        Else
            lsCancelT.Visible = False
            lsSelectT.Visible = True
            Setdata_byRefT(StrSqlControl, cbTypeT.Text)
        End If

    End Sub

    Private Sub lsSelectT_Click(sender As System.Object, e As System.EventArgs) Handles lsSelectT.Click
        ' A click on empty space has no selected item, so nothing is loaded.
        If lsSelectT.SelectedItems.Count = 0 Then Exit Sub
        ' The reference is read from the second column and kept in sReferenceNo, which
        ' Setdata_DetailT receives as well.
        sReferenceNo = lsSelectT.SelectedItems(0).SubItems(1).Text
        Setdata_DetailT(sReferenceNo, cbTypeT.Text)

        Dim StrSqlControl As String = ""
        Dim strReference As String = ""
        strReference = lsSelectT.SelectedItems(0).SubItems(1).Text.Replace("'", "''")
        Dim str_detail As String = ""
        If cbTypeT.Text = "TSHIP" Then
            ' The computed column s is 14 characters of file_name starting at character 41 (SQL
            ' SUBSTRING counts from 1); sorting on it descending orders the responses by that part
            ' of the name. TSHIP uses doc_type TSH and TGDS uses TGD.
            StrSqlControl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            StrSqlControl = StrSqlControl & " from response_msg a "
            StrSqlControl = StrSqlControl & " where a.doc_type = 'TSH' and a.reference_no = '" & strReference & "' and DepartID = 'TCD'"
            StrSqlControl = StrSqlControl & " Order By s desc"
            Call SetdataDetail(StrSqlControl, lsResponseT)
        ElseIf cbTypeT.Text = "TGDS" Then
            StrSqlControl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            StrSqlControl = StrSqlControl & " from response_msg a "
            StrSqlControl = StrSqlControl & " where a.doc_type = 'TGD' and a.reference_no = '" & strReference & "' and DepartID = 'TCD'"
            StrSqlControl = StrSqlControl & " Order By s desc"
            Call SetdataDetail(StrSqlControl, lsResponseT)
        End If
    End Sub

    Private Sub lsSelectT_DoubleClick(sender As Object, e As System.EventArgs) Handles lsSelectT.DoubleClick
        ' sReferenceNo is set before the form is created, so it holds this row's reference when
        ' the form opens.
        sReferenceNo = lsSelectT.SelectedItems(0).SubItems(1).Text
        If cbTypeT.Text = "TSHIP" Then

            Dim frm_newMaster As New frmTSHIP
            Try
                ' Other MDI children are closed first, so the opened form is the only child.
                MainMenu.CloseAllChildForm()
                frm_newMaster.MdiParent = MainMenu ' Set Parent
                frm_newMaster.Show()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

        ElseIf cbTypeT.Text = "TGDS" Then

            Dim frm_newMaster As New frmTranContainer
            Try
                MainMenu.CloseAllChildForm()
                frm_newMaster.MdiParent = MainMenu ' Set Parent
                frm_newMaster.Show()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

        End If
    End Sub

    Private Sub lsSelectT_ItemSelectionChanged(sender As Object, e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lsSelectT.ItemSelectionChanged
        ' Runs for the item losing selection as well as the one gaining it, because e.IsSelected
        ' is not checked. A mouse click also runs lsSelectT_Click, which loads the same detail and
        ' response lists.
        sReferenceNo = lsSelectT.Items.Item(e.ItemIndex).SubItems(1).Text
        Setdata_DetailT(sReferenceNo, cbTypeT.Text)

        Dim StrSqlControl As String = ""
        Dim strReference As String = ""
        strReference = lsSelectT.Items.Item(e.ItemIndex).SubItems(1).Text.Replace("'", "''")
        Dim str_detail As String = ""
        If cbTypeT.Text = "TSHIP" Then
            StrSqlControl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            StrSqlControl = StrSqlControl & " from response_msg a "
            StrSqlControl = StrSqlControl & " where a.doc_type = 'TSH' and a.reference_no = '" & strReference & "' and DepartID = 'TCD'"
            StrSqlControl = StrSqlControl & " Order By s desc"
            Call SetdataDetail(StrSqlControl, lsResponseT)
        ElseIf cbTypeT.Text = "TGDS" Then
            StrSqlControl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            StrSqlControl = StrSqlControl & " from response_msg a "
            StrSqlControl = StrSqlControl & " where a.doc_type = 'TGD' and a.reference_no = '" & strReference & "' and DepartID = 'TCD'"
            StrSqlControl = StrSqlControl & " Order By s desc"
            Call SetdataDetail(StrSqlControl, lsResponseT)
        End If
    End Sub

    '------------------------------------------------------------------------------------------------------------
    '-- Lay Logic Cancel
    Private Sub lsCancelT_Click(sender As System.Object, e As System.EventArgs) Handles lsCancelT.Click
        If lsCancelT.SelectedItems.Count = 0 Then Exit Sub
        ' In the cancel list the reference sits in the third column, not the second as in
        ' lsSelectT.
        sReferenceNo = lsCancelT.SelectedItems(0).SubItems(2).Text

        Dim StrSqlControl As String = ""
        Dim strReference As String = ""
        strReference = lsCancelT.SelectedItems(0).SubItems(2).Text.Replace("'", "''")
        Dim str_detail As String = ""
        If cbTypeT.Text = "CANCEL" Then
            ' Cancel responses use doc_type CCL and, unlike the TSH and TGD queries, have no
            ' DepartID filter.
            StrSqlControl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            StrSqlControl = StrSqlControl & " from response_msg a "
            StrSqlControl = StrSqlControl & " where a.doc_type = 'CCL' and a.reference_no = '" & strReference & "' "
            StrSqlControl = StrSqlControl & " Order By s desc"
            Call SetdataDetail(StrSqlControl, lsResponseT)
        End If
    End Sub

    Private Sub lsCancelT_DoubleClick(sender As Object, e As System.EventArgs) Handles lsCancelT.DoubleClick
        ' The selected reference is stored before frmCancelTranship is created.
        sReferenceNo = lsCancelT.SelectedItems(0).SubItems(2).Text

        Dim frm_newMaster As New frmCancelTranship
        Try
            MainMenu.CloseAllChildForm()
            frm_newMaster.MdiParent = MainMenu ' Set Parent
            frm_newMaster.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub


    'Cancel Export
    Private Sub lsCancelEx_Click(sender As System.Object, e As System.EventArgs) Handles lsCancelEx.Click
        If lsCancelEx.SelectedItems.Count = 0 Then Exit Sub
        ' Export cancels follow the same pattern but depend on cbDoctype and write responses to
        ' lst_detail.
        sReferenceNo = lsCancelEx.SelectedItems(0).SubItems(2).Text

        Dim StrSqlControl As String = ""
        Dim strReference As String = ""
        strReference = lsCancelEx.SelectedItems(0).SubItems(2).Text.Replace("'", "''")
        Dim str_detail As String = ""
        If cbDoctype.Text = "CANCEL" Then
            StrSqlControl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            StrSqlControl = StrSqlControl & " from response_msg a "
            StrSqlControl = StrSqlControl & " where a.doc_type = 'CCL' and a.reference_no = '" & strReference & "' "
            StrSqlControl = StrSqlControl & " Order By s desc"
            Call SetdataDetail(StrSqlControl, lst_detail)
        End If
    End Sub

    Private Sub lsCancelEx_DoubleClick(sender As Object, e As System.EventArgs) Handles lsCancelEx.DoubleClick
        sReferenceNo = lsCancelEx.SelectedItems(0).SubItems(2).Text

        ' Export and import cancels both open frmCancel; only sReferenceNo tells them apart.
        Dim frm_newMaster As New frmCancel
        Try
            MainMenu.CloseAllChildForm()
            frm_newMaster.MdiParent = MainMenu ' Set Parent
            frm_newMaster.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    'Cancel Import
    Private Sub lsCancelIm_Click(sender As System.Object, e As System.EventArgs) Handles lsCancelIm.Click
        If lsCancelIm.SelectedItems.Count = 0 Then Exit Sub
        ' Import cancels depend on cbDoctype_im and fill lst_detail_im through SetdataDetail_im.
        sReferenceNo = lsCancelIm.SelectedItems(0).SubItems(2).Text

        Dim StrSqlControl As String = ""
        Dim strReference As String = ""
        strReference = lsCancelIm.SelectedItems(0).SubItems(2).Text.Replace("'", "''")
        Dim str_detail As String = ""
        If cbDoctype_im.Text = "CANCEL" Then
            StrSqlControl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            StrSqlControl = StrSqlControl & " from response_msg a "
            StrSqlControl = StrSqlControl & " where a.doc_type = 'CCL' and a.reference_no = '" & strReference & "' "
            StrSqlControl = StrSqlControl & " Order By s desc"
            Call SetdataDetail_im(StrSqlControl, lst_detail_im)
        End If
    End Sub

    Private Sub lsCancelIm_DoubleClick(sender As Object, e As System.EventArgs) Handles lsCancelIm.DoubleClick
        sReferenceNo = lsCancelIm.SelectedItems(0).SubItems(2).Text

        Dim frm_newMaster As New frmCancel
        Try
            MainMenu.CloseAllChildForm()
            frm_newMaster.MdiParent = MainMenu ' Set Parent
            frm_newMaster.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Orders ListView items by one column's text, always ascending; the column defaults to 0.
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
            ' String.Compare with two arguments is case-sensitive and culture-aware, so "a" and
            ' "A" are not equal here.
            returnVal = String.Compare(CType(x, ListViewItem).SubItems(col).Text, CType(y, ListViewItem).SubItems(col).Text)
            Return returnVal
        End Function
    End Class

    ''' <summary>
    ''' Compares ListView items by the text of SortColumn, without regard to case, in the direction
    ''' set by Order.
    ''' </summary>
    Public Class ListViewColumnSorter
        Implements System.Collections.IComparer
        Private ColumnToSort As Integer
        Private OrderOfSort As SortOrder
        Private ObjectCompare As System.Collections.CaseInsensitiveComparer
        Public Sub New()
            ' Initialize the column to '0'.
            ColumnToSort = 0
            ' Initialize the sort order to 'none'.
            OrderOfSort = SortOrder.None
            ' Initialize the CaseInsensitiveComparer object.
            ObjectCompare = New System.Collections.CaseInsensitiveComparer()
        End Sub
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim compareResult As Integer
            Dim listviewX As ListViewItem
            Dim listviewY As ListViewItem

            ' Cast the objects to be compared to ListViewItem objects.
            listviewX = x
            listviewY = y

            ' Compare the two items.
            compareResult = ObjectCompare.Compare(listviewX.SubItems(ColumnToSort).Text, listviewY.SubItems(ColumnToSort).Text)

            ' Calculate correct return value based on object comparison.
            If (OrderOfSort = SortOrder.Ascending) Then

                Return compareResult
            ElseIf (OrderOfSort = SortOrder.Descending) Then

                ' Negating reverses the order: "a" against "b" gives a negative result ascending
                ' and a positive one descending.
                Return (-compareResult)
            Else

                ' Return '0' to indicate that they are equal.
                Return 0
            End If
        End Function
        ''' <summary>
        ''' Setting this or Order only stores the value; the items are ordered again only when the
        ''' ListView sorts.
        ''' </summary>
        Property SortColumn() As Integer

            Get
                Return ColumnToSort
            End Get

            Set(ByVal Value As Integer)
                ' No range check is made; a column past an item's last subitem throws when Compare
                ' runs.
                ColumnToSort = Value

            End Set
        End Property
        Property Order() As SortOrder

            Get
                Return OrderOfSort
            End Get

            Set(ByVal Value As SortOrder)
                OrderOfSort = Value
            End Set
        End Property
    End Class

End Class
