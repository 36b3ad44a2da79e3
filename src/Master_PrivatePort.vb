' A Windows form for maintaining rows of tblPrivatePort. It loads every row into lst_Customer,
' copies a clicked row into the text boxes, and on save either inserts or updates by short name
' (SHNAME). Delete also works by SHNAME. The fAdd flag links the handlers: the Add button sets it
' True and load, click, save and delete set it False, and it decides whether an existing short
' name is refused or updated. Each database action opens SqlConn through Conn and closes it on
' both the success and exception paths.
Imports System.Data.SqlClient

Public Class Master_PrivatePort
    ''' <summary>
    ''' Built from modGParam.StrConn; each method opens SqlConn through it and closes it when its
    ''' work ends.
    ''' </summary>
    Dim Conn As New Cls_connection(modGParam.StrConn)
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    Dim sSQLda As New SqlDataAdapter
    Dim changes As DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    Dim StrSql As String
    ''' <summary>
    ''' Per-row buffer for the ListView; its element order must match the column order set in
    ''' HeadAllTab.
    ''' </summary>
    Private AnyData As String()
    Private wItem As ListViewItem
    Private flag As String
    ''' <summary>
    ''' Holds the result of the last Update_Insert_Delete_Data call, which picks the success or
    ''' failure message.
    ''' </summary>
    Private flagupdate As Boolean = False
    Private str_country As String

    ''' <summary>
    ''' True means the next save treats the short name as new and refuses it if it exists; Load
    ''' resets it to False.
    ''' </summary>
    Private fAdd As Boolean = True

    ''' <summary>
    ''' Doubles single quotes so text can sit inside a quoted SQL literal, e.g. A'B becomes A''B.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, _
    ByVal display_name As String, ByVal value_name As String)
        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            With cb_name
                ' Binds the combo to the named table of the returned DataSet; DisplayMember and
                ' ValueMember name columns of that table.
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
    ''' Clear removes columns as well as items, so calling this again does not duplicate columns.
    ''' </summary>
    Private Sub HeadAllTab()
        lst_Customer.Clear()
        With lst_Customer
            ' Column 0 and the ExportFlg column are zero width, so they are hidden but still hold
            ' data; lst_Customer_Click reads sub-items 1 to 7 by these positions.
            .Columns.Add("", 0, HorizontalAlignment.Center)
            .Columns.Add("Company Tax No", 150, HorizontalAlignment.Center)
            .Columns.Add("ชื่อย่อท่าเรือ", 100, HorizontalAlignment.Center)
            .Columns.Add("ชื่อท่าเรือ(Eng)", 300, HorizontalAlignment.Center)
            .Columns.Add("XML User id", 100, HorizontalAlignment.Center)
            .Columns.Add("NSW User ID Test", 150, HorizontalAlignment.Center)
            .Columns.Add("NSW User Id Production", 150, HorizontalAlignment.Center)
            .Columns.Add("ExportFlg", 0, HorizontalAlignment.Center)
            .View = View.Details
            .GridLines = True
        End With
    End Sub
    ''' <summary>
    ''' Runs whatever query StrSql holds, so StrSql must be set first; items are cleared each time,
    ''' so rows are replaced, not appended.
    ''' </summary>
    Private Sub Set_DataGrid()

        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(StrSql, "tblCustomer", SqlConn)
            dt = sSQLrec.Tables("tblCustomer")

            lst_Customer.Items.Clear()
            For Each dr In dt.Rows
                ' The leading empty string fills hidden column 0, putting TaxNo at SubItems(1); a
                ' missing column name throws and the error text is shown.
                AnyData = New String() {"", dr("TaxNo").ToString, dr("SHNAME").ToString _
                , dr("FULLNAME").ToString, dr("XMLUserID").ToString, dr("NSWIDTest").ToString _
                , dr("NSWIDProd").ToString, dr("ExportFlg").ToString}
                wItem = New ListViewItem(AnyData)
                lst_Customer.Items.Add(wItem)
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Master_Customer_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Only when sEntryToCus is set are the shared flags and sCusCode reset on close.
        If sEntryToCus Then

            sEntryToCus = False
            sFlagshp = False
            sFlagcon = False
            sFlagnot = False
            sFlagapp = False
            sCusCode = ""
        Else
        End If
    End Sub

    Private Sub Master_Customer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btn_select.Visible = False
        btn_cancel.Visible = False

        ' Order matters: fields cleared, columns built, then the grid filled with this query.
        StrSql = " Select * from tblPrivatePort"
        Call emtryField()
        Call HeadAllTab()
        Call Set_DataGrid()

        ' With fAdd False, a save without pressing Add goes down the edit path, which inserts if
        ' the short name is absent and updates if present.
        fAdd = False

    End Sub

    Private Sub btn_add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_add.Click
        fAdd = True
        Call emtryField()
    End Sub
    Private Sub emtryField()
        ' Re-enables the short-name box for a new entry; chkExport is not reset and keeps its last
        ' state.
        txt_code.Enabled = True
        txt_code.Text = ""
        txt_name.Text = ""
        txt_xmluser.Text = ""
        txt_nswuserT.Text = ""
        txt_nswuserP.Text = ""
        txt_taxno.Text = ""

    End Sub

    Private Sub btn_del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_del.Click

        ' Rows are matched only on the short-name text box, the same key save uses.
        Dim sql As String = "delete from tblPrivatePort where SHNAME = '" + SqlText(txt_code.Text) + "'"

        Try
            SqlConn = Conn.OpenConnection("")
            ' The delete and grid refresh run only on Yes; the fields are cleared either way.
            If MessageBox.Show("Do you want delete Customer Name = " & txt_name.Text & " ? ", _
        "Warning !!! ", MessageBoxButtons.YesNo) = DialogResult.Yes Then

                flagupdate = Conn.Update_Insert_Delete_Data(sql, SqlConn)
                If flagupdate Then
                    MsgBox("Delete Success")
                Else : MsgBox("Delete Unsuccess")
                End If
                ' Closed before Set_DataGrid because that method opens its own connection.
                Conn.CloseConnection(SqlConn)
                Call Set_DataGrid()

            End If
            Call emtryField()
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
        fAdd = False
    End Sub

    Private Sub btn_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save.Click
        Dim Chkcusname = "select * from tblPrivatePort where SHNAME = '" + SqlText(txt_code.Text) + "'"
        ' Checks run in this order (tax no, short name, full name), and the first empty field
        ' stops the save with a message.
        If txt_taxno.Text = "" Or txt_taxno.Text = Nothing Then
            MsgBox("ยังไม่ได้ป้อนค่า Company Tax No กรุณราป้อนค่า Company Tax No")
            Exit Sub
        End If
        If txt_code.Text = "" Or txt_code.Text = Nothing Then
            MsgBox("ยังไม่ได้ป้อนค่า Short Port Name กรุณราป้อนค่า Short Port Name")
            Exit Sub
        End If
        If txt_name.Text = "" Or txt_name.Text = Nothing Then
            MsgBox("ยังไม่ได้ป้อนค่า Full Port Name กรุณราป้อนค่า Full Port Name")
            Exit Sub
        End If
        Dim _exportFlg As String = ""
        ' Stored as "1" or "0"; lst_Customer_Click ticks the box only when the stored text is "1".
        If chkExport.Checked = True Then
            _exportFlg = "1"
        Else
            _exportFlg = "0"
        End If
        Try
            SqlConn = Conn.OpenConnection("")
            Dim I As Integer = Conn.SelectData(Chkcusname, "tblCustomer_cnt", SqlConn)
            If fAdd = True Then
                ' An existing short name is refused; a new one is inserted.
                If I > 0 Then
                    Dim ssql As String
                    Dim sDS As DataSet
                    Dim sDT As DataTable
                    Dim Sdr As DataRow
                    Dim i_row As Integer = 0
                    Dim nNumber As String = ""
                    ' Re-reads the matching rows; any row found stops the save before anything is
                    ' written.
                    Dim sSQLs As String = "Select * from tblPrivatePort Where SHNAME = '" + SqlText(txt_code.Text) + "'"
                    sDS = New DataSet
                    sDT = New DataTable
                    sDS = Conn.SelectDataset(sSQLs, "name", SqlConn)
                    sDT = sDS.Tables("name")
                    i_row = sDT.Rows.Count
                    For Each Sdr In sDT.Rows
                        nNumber = Sdr("SHNAME").ToString
                    Next
                    If i_row > 0 Then
                        MessageBox.Show("Duplicate Short Port Name = " + txt_code.Text + ". Not Save Data", "Warning!!!", _
                        MessageBoxButtons.OK)
                        Exit Sub
                    End If
                Else
                    Dim sSQL As String = "Insert Into tblPrivatePort (TaxNo ,FULLNAME,SHNAME,XMLUserID,NSWIDTest,NSWIDProd,ExportFlg)values('" + SqlText(txt_taxno.Text) + "','" + _
                    SqlText(txt_name.Text) + "','" + SqlText(txt_code.Text) + "','" + SqlText(txt_xmluser.Text) + "','" + SqlText(txt_nswuserT.Text) + "','" + SqlText(txt_nswuserP.Text) + "'," + _exportFlg + ")"
                    flagupdate = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)
                    If flagupdate Then
                        MsgBox("Add  Data Success")
                    Else : MsgBox("Add Data Unsuccess")
                    End If
                End If
            Else

                Dim sSQL As String

                ' In edit mode, saving acts as upsert: a missing short name is inserted, and an
                ' existing one is updated.
                If I = 0 Then
                    sSQL = "Insert Into tblPrivatePort (TaxNo ,FULLNAME,SHNAME,XMLUserID,NSWIDTest,NSWIDProd,ExportFlg)values('" + SqlText(txt_taxno.Text) + "','" + _
                    SqlText(txt_name.Text) + "','" + SqlText(txt_code.Text) + "','" + SqlText(txt_xmluser.Text) + "','" + SqlText(txt_nswuserT.Text) + "','" + SqlText(txt_nswuserP.Text) + "','" + _exportFlg + "')"

                Else
                    ' Every column except SHNAME is overwritten, and SHNAME is the row key.
                    sSQL = "Update tblPrivatePort Set TaxNo = '" + SqlText(txt_taxno.Text) + "',FULLNAME = '" + _
                    SqlText(txt_name.Text) + "',XMLUserID = '" + SqlText(txt_xmluser.Text) + "',NSWIDTest = '" + SqlText(txt_nswuserT.Text) + "',NSWIDProd = '" + SqlText(txt_nswuserP.Text) + "',ExportFlg = '" + _exportFlg + "' where SHNAME = '" + SqlText(txt_code.Text) + "'"

                End If

                flagupdate = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)

                If flagupdate Then
                    MsgBox("Update Success")
                Else : MsgBox("Update Unsuccess")
                End If
            End If
            Conn.CloseConnection(SqlConn)
            ' After saving, the short name is locked and fAdd is cleared, so further saves update
            ' this row; the grid reloads all rows.
            txt_code.Enabled = False
            StrSql = "select * from tblPrivatePort "
            Call Set_DataGrid()
            fAdd = False

        Catch ex As Exception
            ' Any exception in the save path shows this message and closes the connection.
            MsgBox("Update ไม่สำเร็จ มีขนาด Field เกินฐานข้อมูล")
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub

    Private Sub lst_Customer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_Customer.Click
        ' Copies the selected row back by sub-item position; locking txt_code means a later save
        ' updates this SHNAME rather than creating one.
        If lst_Customer.SelectedItems.Count > 0 Then
            fAdd = False
            txt_code.Enabled = False
            Dim ssql As String
            Dim sDS As DataSet

            sDS = New DataSet
            With Me.lst_Customer
                txt_taxno.Text = .SelectedItems(0).SubItems(1).Text
                txt_code.Text = .SelectedItems(0).SubItems(2).Text
                txt_name.Text = .SelectedItems(0).SubItems(3).Text
                txt_xmluser.Text = .SelectedItems(0).SubItems(4).Text
                txt_nswuserT.Text = .SelectedItems(0).SubItems(5).Text
                txt_nswuserP.Text = .SelectedItems(0).SubItems(6).Text
                ' Only the exact text "1" ticks the checkbox; anything else, including empty,
                ' clears it.
                If .SelectedItems(0).SubItems(7).Text = "1" Then
                    Me.chkExport.Checked = True
                Else
                    Me.chkExport.Checked = False
                End If

            End With
        End If
    End Sub

    ' Autocomplete ComboBox
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As KeyEventArgs)
        With cbo
            ' Key codes below Space (such as Enter, Escape, Tab, Back) pass False to DropList; any
            ' other key passes True when the list is not already open.
            If e.KeyCode < Keys.Space Then
                DropList(cbo, False)
            ElseIf Not .DroppedDown Then
                DropList(cbo, True)
            End If
        End With
    End Function

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        ' Closing raises FormClosed, which runs the shared-flag reset above.
        Me.Close()
    End Sub
End Class
