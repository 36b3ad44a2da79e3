''' <summary>
''' Keeps the users table in step with a form. On load it reads every row into lst_user. Clicking a
''' row copies its columns into the edit fields, and the save and delete buttons build SQL from
''' those fields, run it, then reload the list and clear the fields. txt_id decides the mode: when
''' it is empty, save inserts a row; when it is filled, save updates the row whose user_id equals it
''' and delete removes that row. Passwords are written through encrypt and shown again through
''' decrypt, and the role codes "1" and "2" are shown as admin and user and mapped back on save.
''' </summary>
Public Class FrmUser

    Dim Conn As New Cls_connection(StrConn)
    Dim sSQLrec As New DataSet

    Dim dt As DataTable
    Dim dr As DataRow
    Dim AnyData() As String
    ''' <summary>
    ''' Setdata reads the list columns by name, so the column order of users does not affect what
    ''' the list shows.
    ''' </summary>
    Dim StrSql As String = "Select * from users"
    Dim wItem As ListViewItem

    Private Sub btn_close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Rebuilds the list from the database. The connection is closed on both the normal path and
    ''' the error path, and any error is shown in a message box instead of being thrown to the
    ''' caller.
    ''' </summary>
    Private Sub Setdata()

        Try
            SqlConn = Conn.OpenConnection("")

            Dim strId As String = ""
            Dim struser As String = ""
            Dim strpass As String = ""
            Dim strname As String = ""
            Dim strrole As String = ""

            sSQLrec = Conn.SelectDataset(StrSql, "tblControl", SqlConn)
            dt = sSQLrec.Tables("tblControl")

            ' Clearing first keeps a reload after a save or delete from adding the rows a second
            ' time.
            lst_user.Items.Clear()
            For Each dr In dt.Rows
                strId = dr("user_id").ToString
                struser = dr("user_id").ToString
                strpass = dr("password").ToString

                strname = dr("user_name").ToString
                strrole = dr("role").ToString
                ' A role code other than "1" or "2" is shown as it is, so cb_role later receives
                ' the raw code.
                If strrole = "1" Then
                    strrole = "admin"
                ElseIf strrole = "2" Then
                    strrole = "user"
                End If
                ' The order of this array fixes the sub-item indexes that lst_user_Click reads
                ' back: 0 id, 1 user, 2 stored password, 3 name, 4 role.
                AnyData = New String() {strId, struser, strpass, strname, strrole}
                wItem = New ListViewItem(AnyData)
                Me.lst_user.Items.Add(wItem)
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub

    Private Sub FrmUser_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FocusOnDropDown(Me)
        Call Setdata()
    End Sub

    ''' <summary>
    ''' Emptying txt_id puts the next save into insert mode, which is the only effect btn_add has.
    ''' </summary>
    Public Sub ClearData()
        txt_id.Text = ""
        txt_user.Text = ""
        txt_password.Text = ""
        txt_name.Text = ""
        cb_role.Text = ""
    End Sub

    Private Sub btn_add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_add.Click
        Call ClearData()
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal, for example
    ''' O'Neil becomes O''Neil.
    ''' </summary>
    Private Function SqlText(ByVal value As Object) As String
        Return Replace(CStr(value), "'", "''")
    End Function

    Private Sub btn_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save.Click
        Dim strSql As String = ""
        Dim strrole As String = ""
        Dim IsOK As Boolean = False

        Try

            ' If the role text is neither admin nor user, strrole stays empty and an empty role is
            ' written.
            If Trim(cb_role.Text) = "admin" Then
                strrole = "1"
            ElseIf Trim(cb_role.Text) = "user" Then
                strrole = "2"
            End If

            SqlConn = Conn.OpenConnection("")


            ' An empty txt_id means no row was picked from the list, so a new row is inserted.
            If Trim(txt_id.Text) = "" Then
                ' Insert
                strSql = "Insert Into users(user_id,password,user_name,role) "
                strSql += "Values('" & SqlText(Me.txt_user.Text) & "','" & SqlText(encrypt(Me.txt_password.Text)) & "',"
                strSql += "'" & SqlText(txt_name.Text) & "','" & strrole & "')"
                IsOK = Conn.Update_Insert_Delete_Data(strSql, SqlConn)
            Else
                ' Update
                If Trim(txt_password.Text) = "" Then
                    ' An empty password box leaves the stored password unchanged. Only the other
                    ' columns are updated.
                    strSql = "Update users set user_id = '" & SqlText(txt_user.Text) & "'"
                    strSql += ",user_name = '" & SqlText(txt_name.Text) & "',role = '" & strrole & "' "
                    strSql += "Where user_id = '" & SqlText(txt_id.Text) & "'"
                Else
                    strSql = "Update users set user_id = '" & SqlText(txt_user.Text) & "'" & _
                             ",password = '" & SqlText(encrypt(txt_password.Text)) & "'"
                    strSql += ",user_name = '" & SqlText(txt_name.Text) & "',role = '" & strrole & "' "
                    strSql += "Where user_id = '" & SqlText(txt_id.Text) & "'"
                End If

                IsOK = Conn.Update_Insert_Delete_Data(strSql, SqlConn)
            End If

            If IsOK = True Then
                MessageBox.Show("Update Success", "ZenneLin")
            Else
                MessageBox.Show("Update Unsuccess", "ZenneLin")
            End If

            ' Setdata opens its own connection, so it runs after this one is closed. ClearData
            ' then returns the form to insert mode.
            Call Conn.CloseConnection(SqlConn)
            Call Setdata()
            Call ClearData()

        Catch ex As Exception
            MsgBox(ex.ToString)
            Conn.CloseConnection(SqlConn)
        End Try

    End Sub

    Private Sub lst_user_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_user.Click
        If lst_user.SelectedItems.Count = 0 Then Exit Sub
        txt_id.Text = lst_user.SelectedItems(0).SubItems(0).Text
        txt_user.Text = lst_user.SelectedItems(0).SubItems(1).Text
        txt_password.Text = decrypt(lst_user.SelectedItems(0).SubItems(2).Text)
        txt_name.Text = lst_user.SelectedItems(0).SubItems(3).Text
        cb_role.Text = lst_user.SelectedItems(0).SubItems(4).Text
    End Sub

    Private Sub btn_del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_del.Click
        Dim strSql As String = ""
        Dim IsOK As Boolean = False

        Try
            SqlConn = Conn.OpenConnection("")

            ' With no id selected, no statement runs and IsOK stays False, so the failure message
            ' is shown.
            If Trim(txt_id.Text) = "" Then

            Else
                ' Delete
                strSql = " Delete from users Where user_id = '" & SqlText(txt_id.Text) & "'"
                IsOK = Conn.Update_Insert_Delete_Data(strSql, SqlConn)

            End If

            If IsOK = True Then
                MessageBox.Show("Update Success", "ZenneLin")
            Else
                MessageBox.Show("Update Unsuccess", "ZenneLin")
            End If

            Call Conn.CloseConnection(SqlConn)
            Call Setdata()
            Call ClearData()

        Catch ex As Exception
            MsgBox(ex.ToString)
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same scheme as encrypt but with different pad strings and no case for length 0, so
    ''' an empty input gets no padding.
    ''' </summary>
    Private Function encrypt2(ByVal as_pwd As String)
        Dim li_len, li_sum, li_shift, li_old, li_cnt As Integer
        Dim ls_pwd, ls_new As String
        Dim ld_len As Double
        ' Index 0 is never read. Entries 1 to 10 list each position from 1 to 10 once.
        Dim array(10) As Integer
        array(1) = 7
        array(2) = 3
        array(3) = 9
        array(4) = 6
        array(5) = 1
        array(6) = 10
        array(7) = 5
        array(8) = 8
        array(9) = 2
        array(10) = 4
        ld_len = Len(as_pwd)
        Select Case ld_len
            Case 1
                as_pwd += "vwxyzabc"
            Case 2
                as_pwd += "vwxyzab"
            Case 3
                as_pwd += "vwxyza"
            Case 4
                as_pwd += "pqrstu"
            Case 5
                as_pwd += "klmno"
            Case 6
                as_pwd += "ghij"
            Case 7
                as_pwd += "def"
            Case 8
                as_pwd += "bc"
            Case 9
                as_pwd += "a"
        End Select
        For i As Integer = 1 To 10
            li_shift = (Asc(Microsoft.VisualBasic.Mid(as_pwd, array(i), 1)) + i)
            If li_shift > 126 Then
                li_shift = 35 + i
            ElseIf li_shift < 32 Then
                li_shift = 59 + i
            End If
            ls_pwd = ls_pwd & Chr(li_shift)
        Next

        Return ls_pwd
    End Function
    ''' <summary>
    ''' Pads the input to ten characters with a suffix picked by its length. Step i then takes the
    ''' character at position array(i) and adds i to its code. For example, "abcd" becomes
    ''' "abcdpqrstu", and step 1 reads position 7, "r" (114), which plus 1 gives "s". Input longer
    ''' than ten characters gets no padding, and only its first ten characters are read.
    ''' </summary>
    Private Function encrypt(ByVal as_pwd As String)
        Dim li_len, li_sum, li_shift, li_old, i As Integer
        Dim ls_pwd, ls_new As String
        Dim ld_len As Double
        Dim array(10) As Integer
        array(1) = 7
        array(2) = 3
        array(3) = 9
        array(4) = 6
        array(5) = 1
        array(6) = 10
        array(7) = 5
        array(8) = 8
        array(9) = 2
        array(10) = 4
        ld_len = Len(as_pwd)
        Select Case ld_len
            Case 0
                as_pwd += "abcdefghij"
            Case 1
                as_pwd += "abcdefghi"
            Case 2
                as_pwd += "abcdefgh"
            Case 3
                as_pwd += "abcdefg"
            Case 4
                as_pwd += "pqrstu"
            Case 5
                as_pwd += "klmno"
            Case 6
                as_pwd += "ghij"
            Case 7
                as_pwd += "def"
            Case 8
                as_pwd += "bc"
            Case 9
                as_pwd += "a"
        End Select
        For i = 1 To 10
            li_shift = (Asc(Microsoft.VisualBasic.Mid(as_pwd, array(i), 1)) + i)
            ' Any shifted code outside 32 to 126 is replaced with a fixed value that depends only
            ' on i, so the original character cannot be recovered from it.
            If li_shift > 126 Then
                li_shift = 35 + i
            ElseIf li_shift < 32 Then
                li_shift = 59 + i
            End If
            ls_pwd = ls_pwd & Chr(li_shift)
        Next
        Return ls_pwd
    End Function
    ''' <summary>
    ''' Step i reads the character at position array(i) of the stored text and subtracts array(i)
    ''' from its code. The suffix checks then cut the result back to the leading characters.
    ''' </summary>
    Private Function decrypt(ByVal as_pwd As String)  'ถอดรหัส
        Dim li_len, li_sum, li_shift, li_old As Integer
        Dim ls_pwd As String
        Dim ld_len As Double
        Dim array(10) As Integer
        array(1) = 5
        array(2) = 9
        array(3) = 2
        array(4) = 10
        array(5) = 7
        array(6) = 4
        array(7) = 1
        array(8) = 8
        array(9) = 3
        array(10) = 6
        For i As Integer = 1 To 10
            li_shift = (Asc(Microsoft.VisualBasic.Mid(as_pwd, array(i), 1)) - array(i))
            ls_pwd = ls_pwd & Chr(li_shift)
        Next
        ' The pad strings are tested from the full ten-letter pad down to the single "a", and the
        ' first match sets the kept length. For example, if characters 5 to 10 read "pqrstu", the
        ' first four are kept. If nothing matches, all ten characters are returned.
        If Mid(ls_pwd, 1, 10) = "abcdefghij" Then
            ls_pwd = ""
        ElseIf Mid(ls_pwd, 2, 9) = "abcdefghi" Then
            ls_pwd = Mid(ls_pwd, 1, 1)
        ElseIf Mid(ls_pwd, 3, 8) = "abcdefgh" Then
            ls_pwd = Mid(ls_pwd, 1, 2)
        ElseIf Mid(ls_pwd, 4, 7) = "abcdefg" Then
            ls_pwd = Mid(ls_pwd, 1, 3)
        ElseIf Mid(ls_pwd, 5, 6) = "pqrstu" Then
            ls_pwd = Mid(ls_pwd, 1, 4)
        ElseIf Mid(ls_pwd, 6, 5) = "klmno" Then
            ls_pwd = Mid(ls_pwd, 1, 5)
        ElseIf Mid(ls_pwd, 7, 4) = "ghij" Then
            ls_pwd = Mid(ls_pwd, 1, 6)
        ElseIf Mid(ls_pwd, 8, 3) = "def" Then
            ls_pwd = Mid(ls_pwd, 1, 7)
        ElseIf Mid(ls_pwd, 9, 2) = "bc" Then
            ls_pwd = Mid(ls_pwd, 1, 8)
        ElseIf Mid(ls_pwd, 10, 1) = "a" Then
            ls_pwd = Mid(ls_pwd, 1, 9)
        End If
        Return ls_pwd
    End Function


End Class
