' Maintains the product master table through a list view and a set of detail text boxes. The list
' is refilled from the SQL text held in StrSql, and clicking or selecting a row copies its columns
' into the detail boxes. Saving either inserts or updates, depending on whether txt_code_old holds
' a product ID, then refreshes the list and reselects the saved row. When sEntryToCus is set, the
' form works as a picker: the chosen product is copied into shared variables (sPD, sTariff and
' others) and the form closes. Every database call opens the shared SqlConn through Conn and
' closes it again after the work or in the Catch block.
Imports System.Data.SqlClient
Public Class Master_Product
    ''' <summary>
    ''' One connection helper is used for every query; each method reassigns the shared SqlConn from
    ''' it, so the most recent open is the one that a later CloseConnection acts on.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    Private sSQLrec As New DataSet, cSQLrec As New DataSet
    Private sSQLda As New SqlClient.SqlDataAdapter
    Dim changes As DataSet
    Dim ds As New DataSet
    Dim dt As New DataTable
    Dim dr As DataRow
    Dim StrSql As String
    ''' <summary>
    ''' Reused for each row as the seven list-view columns, in the order HeadAllTab declares them.
    ''' </summary>
    Dim AnyData() As String
    Dim wItem As ListViewItem
    Dim flag As String
    ''' <summary>
    ''' Holds the result of the most recent insert, update or delete call and drives the success or
    ''' failure message.
    ''' </summary>
    Dim flagupdate As Boolean = False
    Dim str_country As String
    ''' <summary>
    ''' Appends strWhere to str_sql and returns the "Show" column of the first row, or an empty
    ''' string when the query returns no rows.
    ''' </summary>
    Private Function SetCursorDDL(ByVal str_sql As String, ByVal table_name As String, ByVal strWhere As String)
        Dim DispName As String = ""
        Dim srt As String = str_sql + strWhere
        SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(srt, table_name, SqlConn)
        dt = sSQLrec.Tables(table_name)
        If dt.Rows.Count > 0 Then
            DispName = dt.Rows(0).Item("Show").ToString
        Else
        End If
        Conn.CloseConnection(SqlConn)
        Return DispName
    End Function

    ''' <summary>
    ''' Binds the combo box to the whole result table; an exception only closes the connection, so
    ''' the combo keeps its previous binding.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            With cb_name
                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    ''' <summary>
    ''' Each row overwrites the combo's Text, so the last row wins; rows "A", "B", "C" leave Text as
    ''' "C", and an empty result leaves Text unchanged.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            Dim dtt As DataTable = New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dtt = sSQLrec.Tables(table_name)
            For Each oRow As DataRow In dtt.Rows
                cb_name.Text = oRow(display_name).ToString
            Next
            With cb_name
                .ValueMember = display_name

            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    Private Sub HeadAllTab()
        ' Clear removes the columns as well as the items, so this has to run before any fill
        ' routine adds rows.
        lst_Customer.Clear()
        With lst_Customer
            ' Column positions are relied on elsewhere: subitem 1 is ProductID and 2 to 6 are
            ' tariff, statistical code, sequence, Thai and English descriptions, read back by the
            ' click and selection handlers and by delete.
            .Columns.Add("Select", 50, HorizontalAlignment.Center)
            .Columns.Add("Product ID", 150, HorizontalAlignment.Center)
            .Columns.Add("Tariff Code", 150, HorizontalAlignment.Center)
            .Columns.Add("Statistical Code", 100, HorizontalAlignment.Center)
            .Columns.Add("Tariff Seq", 100, HorizontalAlignment.Center)
            .Columns.Add("Desc TH", 200, HorizontalAlignment.Center)
            .Columns.Add("Desc EN", 200, HorizontalAlignment.Center)
            .View = View.Details
            .CheckBoxes = True
            .GridLines = True
        End With
    End Sub
    ''' <summary>
    ''' Runs the query in StrSql, which the caller sets first, and refills the list. It also loads
    ''' the first returned row into the detail fields and puts the screen in edit mode. When there
    ''' are no rows, the detail fields keep their previous values. An error is shown after the
    ''' connection is closed.
    ''' </summary>
    Private Sub Set_DataGrid()
        Dim tDr As DataRow
        Dim tDs As DataSet
        Dim tDt As DataTable
        Dim strSqlWhere As String
        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(StrSql, "tblCustomer", SqlConn)
            dt = sSQLrec.Tables("tblCustomer")
            lst_Customer.Items.Clear()
            If dt.Rows.Count > 0 Then
                '--------------------------------------------
                strSqlWhere = "Select * from tblProduct where ProductID = '" & dt.Rows(0).Item("ProductID").ToString.Replace("'", "''") & "'"
                '--------------------------------------------
                For Each dr In dt.Rows
                    With Me
                        ' The first cell is empty because column 0 only carries the check box.
                        AnyData = New String() {"", dr("ProductID").ToString, dr("TariffCode").ToString, dr("StatisticalCode").ToString, dr("TariffSeq").ToString, dr("DescTH").ToString, dr("DescEN").ToString}
                        wItem = New ListViewItem(AnyData)
                        lst_Customer.Items.Add(wItem)
                    End With
                Next
                '-------------------------------------------------
                tDs = New DataSet
                tDt = New DataTable
                tDs = Conn.SelectDataset(strSqlWhere, "tblcuswhere", SqlConn)
                tDt = tDs.Tables("tblcuswhere")
                '--------------------------------------------
                For Each tDr In tDt.Rows
                    txt_code.Text = tDr("ProductID").ToString
                    txt_code_old.Text = tDr("ProductID").ToString
                    Me.txt_code.Enabled = False
                    txtGoodsDescriptionThai_Inv.Text = tDr("DescTH").ToString
                    txtGoodsDescriptionEnglish_Inv.Text = tDr("DescEN").ToString
                    txTariff_Inv.Text = tDr("TariffCode").ToString
                    txStatCode_Inv.Text = tDr("StatisticalCode").ToString
                    txTariffSeq.Text = tDr("TariffSeq").ToString
                Next
            End If

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same list refill as Set_DataGrid without touching the detail boxes, so after a save the
    ''' typed values stay in place for goItemno to reselect.
    ''' </summary>
    Private Sub Set_DataGridUpdate()
        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(StrSql, "tblCustomer", SqlConn)
            dt = sSQLrec.Tables("tblCustomer")
            lst_Customer.Items.Clear()
            If dt.Rows.Count > 0 Then
                For Each dr In dt.Rows
                    With Me
                        AnyData = New String() {"", dr("ProductID").ToString, dr("TariffCode").ToString, dr("StatisticalCode").ToString, dr("TariffSeq").ToString, dr("DescTH").ToString, dr("DescEN").ToString}
                        wItem = New ListViewItem(AnyData)
                        lst_Customer.Items.Add(wItem)
                    End With
                Next
            End If

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub Master_Customer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' sEntryToCus marks the form as opened to pick a product; only then are the select and
        ' cancel buttons shown. Both branches load the full table.
        If sEntryToCus = True Then
            btn_select.Visible = True
            btn_cancel.Visible = True
            StrSql = " Select * from tblProduct "
        Else
            btn_select.Visible = False
            btn_cancel.Visible = False
            StrSql = " Select * from tblProduct"
        End If
        Call HeadAllTab()
        Call Set_DataGrid()

    End Sub

    Private Sub btn_add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_add.Click
        ' Clearing txt_code_old is what makes the next save take the insert path.
        Me.txt_code.Enabled = True
        txt_code.Text = ""
        txt_code_old.Text = ""
        txtGoodsDescriptionThai_Inv.Text = ""
        txtGoodsDescriptionEnglish_Inv.Text = ""

        txTariff_Inv.Text = ""
        txStatCode_Inv.Text = ""
        txTariffSeq.Text = ""
    End Sub

    Private Sub btn_del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_del.Click
        Dim i As Integer
        Dim StrSqlx As String
        ' With any row checked, every checked row is deleted by its ProductID; with none checked,
        ' the product shown in txt_code is deleted instead.
        If lst_Customer.CheckedItems.Count > 0 Then
            If MessageBox.Show("ต้องการลบข้อมูล ที่ได้ทำการเลือกไว้ทั้งหมด ใช่หรือไม่ ?", "Warning!!!", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then

                Try
                    For i = 0 To lst_Customer.Items.Count - 1
                        If lst_Customer.Items(i).Checked = True Then
                            StrSqlx = "delete from tblProduct where ProductID = '" & lst_Customer.Items(i).SubItems(1).Text.ToString.Replace("'", "''") & "'"
                            ' A connection is opened for each checked row, so SqlConn ends up
                            ' holding the last one.
                            SqlConn = Conn.OpenConnection("")
                            flagupdate = Conn.Update_Insert_Delete_Data(StrSqlx, SqlConn)
                        End If
                    Next
                    If flagupdate = True Then
                        MessageBox.Show("Delete Success", "ZenneLin")
                    End If

                    txt_code.Enabled = False
                    StrSql = "select * from tblProduct "
                    ' Refill first, then clear the boxes: Set_DataGrid loads the first row in edit
                    ' mode, and btn_add_Click puts the screen back into add mode.
                    Call Set_DataGrid()
                    Call btn_add_Click(sender, e)
                    Conn.CloseConnection(SqlConn)

                Catch ex As Exception
                    MessageBox.Show("Delete Failed", "ZenneLin")
                    Conn.CloseConnection(SqlConn)
                End Try
            End If
        Else
            If MessageBox.Show("ต้องการลบข้อมูล Product : " & txt_code.Text & " ใช่หรือไม่ ?", "Warning!!!", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                StrSqlx = "delete from tblProduct where ProductID = '" & txt_code.Text.Replace("'", "''") & "' "
                Try
                    SqlConn = Conn.OpenConnection("")
                    flagupdate = Conn.Update_Insert_Delete_Data(StrSqlx, SqlConn)
                    If flagupdate = True Then
                        MessageBox.Show("Delete Success", "ZenneLin")
                    Else
                        MessageBox.Show("Delete Unsuccess", "ZenneLin")
                    End If

                    txt_code.Enabled = False
                    StrSql = "select * from tblProduct "
                    Call Set_DataGrid()
                    Call btn_add_Click(sender, e)
                    Conn.CloseConnection(SqlConn)

                Catch ex As Exception
                    Conn.CloseConnection(SqlConn)
                End Try
            End If
        End If
    End Sub

    Private Sub btn_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save.Click
        Dim str As String = "select * from tblProduct"
        Dim rw As Integer
        Dim strSqlx As String
        ' Checks run in this order and stop at the first empty field: Thai description, English
        ' description, product code. Comparing a string to Nothing in VB is the same as comparing
        ' it to "".
        If txtGoodsDescriptionThai_Inv.Text = "" Or txtGoodsDescriptionThai_Inv.Text = Nothing Then
            MessageBox.Show("ยังไม่ได้ป้อนค่า Goods Desc.(T) กรุณาป้อนค่า Goods Desc.(T)", "ZenneLin")
            Exit Sub
        End If
        If txtGoodsDescriptionEnglish_Inv.Text = "" Or txtGoodsDescriptionEnglish_Inv.Text = Nothing Then
            MessageBox.Show("ยังไม่ได้ป้อนค่า Goods Desc.(E) กรุณาป้อนค่า Goods Desc.(E)", "ZenneLin")
            Exit Sub
        End If
        If txt_code.Text = "" Or txt_code.Text = Nothing Then
            MessageBox.Show("ยังไม่ได้ป้อนค่า Product Code กรุณาป้อนค่า Product Code", "ZenneLin")
            Exit Sub
        End If
        If txt_code_old.Text = "" Then
            '--------Add-----------
            str = "select * from tblProduct where ProductID = '" & txt_code.Text.Replace("'", "''") & "' "
            Try
                SqlConn = Conn.OpenConnection("")
                rw = Conn.SelectData(str, "tblCustomer_cnt", SqlConn)
                If rw = 0 Then
                    '-----------------------
                    strSqlx = "Insert INTO tblProduct(ProductID, TariffCode, StatisticalCode, TariffSeq, DescTH, DescEN)values('" & txt_code.Text.Replace("'", "''") & "','" & txTariff_Inv.Text.Replace("'", "''") & "','" & txStatCode_Inv.Text.Replace("'", "''") & "','" & txTariffSeq.Text.Replace("'", "''") & "','" & txtGoodsDescriptionThai_Inv.Text.Replace("'", "''") & "','" & txtGoodsDescriptionEnglish_Inv.Text.Replace("'", "''") & "')"
                    flagupdate = Conn.Update_Insert_Delete_Data(strSqlx, SqlConn)
                    If flagupdate = True Then
                        MessageBox.Show("Update Success", "ZenneLin")
                    Else
                        MessageBox.Show("Update Unsuccess", "ZenneLin")
                    End If
                Else
                    MsgBox("Duplicate Data in Product Code : " & txt_code.Text)
                End If
                Conn.CloseConnection(SqlConn)
                txt_code.Enabled = False
                StrSql = "select * from tblProduct "
                Call Set_DataGridUpdate()
                ' Selecting the saved row raises ItemSelectionChanged, which sets txt_code_old, so
                ' saving again after an insert takes the update path.
                goItemno(txt_code.Text)
            Catch ex As Exception
                MessageBox.Show("Update Failed Data Not Match", "ZenneLin")
                Conn.CloseConnection(SqlConn)
            End Try
        Else
            '--------Update-----------
            Try
                SqlConn = Conn.OpenConnection("")
                '-----------------------
                strSqlx = "Update tblProduct Set TariffCode = '" & txTariff_Inv.Text.Replace("'", "''") & "', StatisticalCode = '" & txStatCode_Inv.Text.Replace("'", "''") & "', DescTH = '" & txtGoodsDescriptionThai_Inv.Text.Replace("'", "''") & "', DescEN = '" & txtGoodsDescriptionEnglish_Inv.Text.Replace("'", "''") & "', TariffSeq = '" & txTariffSeq.Text.Replace("'", "''") & "' where ProductID = '" & txt_code_old.Text.Replace("'", "''") & "'"
                flagupdate = Conn.Update_Insert_Delete_Data(strSqlx, SqlConn)
                If flagupdate = True Then
                    MessageBox.Show("Update Success", "ZenneLin")
                Else
                    MessageBox.Show("Update Unsuccess", "ZenneLin")
                End If

                Conn.CloseConnection(SqlConn)
                txt_code.Enabled = False
                StrSql = "select * from tblProduct "
                Call Set_DataGridUpdate()
                goItemno(txt_code.Text)
            Catch ex As Exception
                MessageBox.Show("Update Failed Data Not Match", "ZenneLin")
                Conn.CloseConnection(SqlConn)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Copies the selected row's subitems 1 to 6 into the detail boxes and switches to edit mode;
    ''' nothing happens when no row is selected.
    ''' </summary>
    Private Sub lst_Customer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_Customer.Click
        If lst_Customer.Items.Count > 0 Then
            Dim dss As New DataSet
            If lst_Customer.SelectedItems.Count > 0 Then
                With Me.lst_Customer
                    txt_code.Text = .SelectedItems(0).SubItems(1).Text
                    txt_code_old.Text = .SelectedItems(0).SubItems(1).Text
                    Me.txt_code.Enabled = False
                    txTariff_Inv.Text = .SelectedItems(0).SubItems(2).Text
                    txStatCode_Inv.Text = .SelectedItems(0).SubItems(3).Text
                    txTariffSeq.Text = .SelectedItems(0).SubItems(4).Text
                    txtGoodsDescriptionThai_Inv.Text = .SelectedItems(0).SubItems(5).Text
                    txtGoodsDescriptionEnglish_Inv.Text = .SelectedItems(0).SubItems(6).Text
                End With
            End If
        End If
    End Sub

    Private Sub btn_list_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_list.Click
        StrSql = " Select * from tblProduct "
        Dim Strx As String
        Dim nCode As String = txt_carCode.Text
        Dim nName As String = txt_carName.Text
        Strx = ""
        ' A code filter is a substring match on ProductID; a name filter matches DescTH or DescEN.
        If Not Trim(nCode) = "" Then
            If Trim(Strx) = "" Then
                Strx = " Where ProductID like '%" & Trim(nCode).Replace("'", "''") & "%' "
            Else
                Strx = Strx & " and ProductID like '%" & Trim(nCode).Replace("'", "''") & "%' "
            End If
        End If
        If Not Trim(nName) = "" Then
            If Trim(Strx) = "" Then
                Strx = " Where DescTH like '%" & Trim(nName).Replace("'", "''") & "%' " & "or DescEN like '%" & Trim(nName).Replace("'", "''") & "%'"
            Else
                ' With a code filter already set, the OR pair is bracketed so it cannot bypass the
                ' AND; code "A1" with name "rice" gives Where ProductID like '%A1%'  and (DescTH
                ' like '%rice%' or DescEN like '%rice%').
                Strx = Strx & " and (DescTH like '%" & Trim(nName).Replace("'", "''") & "%' " & "or DescEN like '%" & Trim(nName).Replace("'", "''") & "%')"
            End If
        End If
        ' Set_DataGrid then lists the matches and loads the first one into the detail boxes.
        StrSql = StrSql & Strx
        Call Set_DataGrid()
    End Sub

    Private Sub btn_select_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_select.Click
        ' A product must be loaded in the boxes before it can be returned to the caller.
        If txt_code.Text = "" Then
            MsgBox("กรุณาเลือก Product ที่ต้องการก่อน")
            Exit Sub
        Else
            Call Select_shipper()
            sEntryToCus = False
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Hands the chosen product back through shared variables; the English description goes to
    ''' sGoods and the Thai one to sMark.
    ''' </summary>
    Private Sub Select_shipper()
        sPD = txt_code.Text
        sTariff = txTariff_Inv.Text
        sStat = txStatCode_Inv.Text
        sSeq = txTariffSeq.Text
        sGoods = txtGoodsDescriptionEnglish_Inv.Text
        sMark = txtGoodsDescriptionThai_Inv.Text
    End Sub

    ''' <summary>
    ''' Clearing sPD lets the caller see that no product was picked.
    ''' </summary>
    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        sEntryToCus = False
        sPD = ""
        Me.Close()
    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        ' In picker mode the form just closes and resets the shared flags; otherwise the main
        ' screen is reopened as an MDI child of MainMenu before this form closes.
        If sEntryToCus = True Then
            sEntryToCus = False
            sFlagshp = False
            Me.Close()
        Else
            Dim mainScreen1 As New mainscreen
            Try
                mainScreen1.MdiParent = My.Forms.MainMenu
                mainScreen1.Show()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            Me.Close()
        End If
    End Sub
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As System.Windows.Forms.KeyEventArgs)
        With cbo
            ' In the Keys enumeration, codes below 32 include Back, Tab, Enter and Escape; these
            ' call DropList with False. Any other key calls it with True, but only while the list
            ' is not already dropped down.
            If e.KeyCode < 32 Then
                DropList(cbo, False)
            ElseIf Not .DroppedDown Then
                DropList(cbo, True)
            End If
        End With
    End Function

    ''' <summary>
    ''' Left-pads with zeros to lens characters; "42" with lens 5 gives "00042". If lens is shorter
    ''' than the input, Space gets a negative count and throws.
    ''' </summary>
    Private Function FullZeroRunning(ByVal str_running As String, ByVal lens As Integer) As String
        Dim newrunning As String = ""
        Dim runlen As Integer
        runlen = Len(str_running)
        newrunning = Space(lens - runlen).Replace(" ", "0") & str_running
        Return newrunning
    End Function
    Private Sub bttariff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttariff.Click

        ' Both are cleared first, so an empty sTariff after the dialog means nothing was chosen
        ' and the boxes are left unchanged.
        sTariff = "" : sStat = ""

        select_tariff.ShowDialog()

        If sTariff <> "" Then
            txTariff_Inv.Text = sTariff : txStatCode_Inv.Text = sStat
        End If
    End Sub
    ''' <summary>
    ''' Clicking the check-box column header unchecks every row when all are already checked, and
    ''' checks every row otherwise.
    ''' </summary>
    Private Sub lst_Customer_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lst_Customer.ColumnClick
        If e.Column = 0 Then
            If lst_Customer.CheckedItems.Count = lst_Customer.Items.Count Then   '------ถ้าข้อมูลทั้งหมดถูกเลือกแล้ว 
                For i = 0 To lst_Customer.Items.Count - 1
                    lst_Customer.Items(i).Checked = False
                Next
            Else                                               '------ถ้าข้อมูลทั้งหมดยังไม่ถูกเลือก 
                For i = 0 To lst_Customer.Items.Count - 1
                    lst_Customer.Items(i).Checked = True
                Next
            End If
        End If
    End Sub

    Private Sub lst_Customer_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lst_Customer.ItemSelectionChanged
        Dim dss As New DataSet
        If lst_Customer.SelectedItems.Count > 0 Then
            With Me.lst_Customer
                txt_code.Text = .SelectedItems(0).SubItems(1).Text
                txt_code_old.Text = .SelectedItems(0).SubItems(1).Text
                Me.txt_code.Enabled = False
                txTariff_Inv.Text = .SelectedItems(0).SubItems(2).Text
                txStatCode_Inv.Text = .SelectedItems(0).SubItems(3).Text
                txTariffSeq.Text = .SelectedItems(0).SubItems(4).Text
                txtGoodsDescriptionThai_Inv.Text = .SelectedItems(0).SubItems(5).Text
                txtGoodsDescriptionEnglish_Inv.Text = .SelectedItems(0).SubItems(6).Text
            End With
        End If
    End Sub
    Private Sub goItemno(ByVal bl As String)
        Try
            ' FindItemWithText also searches subitems and matches by prefix, so it returns the
            ' first row whose text or a column starts with bl. When nothing matches, .Index throws
            ' and the Catch leaves the selection unchanged.
            Dim idx As Integer = lst_Customer.FindItemWithText(bl).Index
            If idx >= 0 Then
                If Not Trim(bl) = "" Then
                    Dim idxp As Integer = lst_Customer.FindItemWithText(Trim(bl)).Index
                    ' Deselecting before selecting again makes ItemSelectionChanged fire even when
                    ' the row was already selected, so the detail boxes reload.
                    lst_Customer.Items.Item(idxp).Selected = False     ' แก้ใน
                End If

                lst_Customer.Refresh()

                ' The list gets focus before the row is selected so the selection is shown
                ' highlighted.
                lst_Customer.Focus()
                lst_Customer.Items.Item(idx).Selected = True

                lst_Customer.EnsureVisible(idx)                  ' Scroll ไปที่บรรทัดที่กำลังระบุอยู่
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub btSeq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSeq.Click

        ' The current tariff code is passed into the dialog through sTariff. When the dialog
        ' returns, sTariff again holds the tariff code and sStat holds the chosen sequence.
        sTariff = txTariff_Inv.Text

        sStat = ""

        select_tariffSeq.ShowDialog()

        ' An empty sTariff after the dialog leaves the boxes unchanged.
        If sTariff = "" Then
        Else
            txTariff_Inv.Text = sTariff : txTariffSeq.Text = sStat
        End If
    End Sub
End Class
