''' <summary>
''' Lets the user pick a company defined in Config.csv next to the executable, builds a SQL Server
''' connection string for it, and logs the user in against that company's users table. Load parses
''' the file into five parallel arrays whose indexes match the combo box items.
''' SelectionChangeCommitted copies the chosen entry into shared variables and sets StrConn, which
''' btOk_Click then uses to connect and verify credentials. On success the shared login user, role
''' and sFlaglog are set and the form closes; Cancel clears sFlaglog.
''' </summary>
Public Class Select_company
    Dim sServer1() As String
    Dim sDB1() As String
    Dim sUser1() As String
    Dim sPassword1() As String
    Dim sName1() As String
    Dim Conn As New Cls_connection
    Dim ds As New DataSet
    Dim dt As New DataTable

    Private Sub Select_company_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FocusOnDropDown(Me)

        Try

            configfile = My.Application.Info.DirectoryPath & Trim("\Config.csv")
            Dim sContents As String
            Dim sCommaFormatUnwanted As String = My.Computer.FileSystem.ReadAllText(configfile)
            ' Line feeds are removed so that splitting on carriage return alone yields one element
            ' per line for both CRLF and bare-CR files.
            sContents = sCommaFormatUnwanted.Replace(vbLf, "")

            Dim s() As String = sContents.Split(Microsoft.VisualBasic.Chr(13))
            Dim sbOut() As String
            Dim sData As String
            Dim icnt, jcnt As Int32

            jcnt = 0
            Dim UBoundJCnt As Int32 = 0
            UBoundJCnt = UBound(s)
            ' Arrays are sized to the raw line count, so slots after the last valid entry stay
            ' Nothing and are skipped when filling the combo box.
            ReDim sServer1(UBoundJCnt), sDB1(UBoundJCnt), sUser1(UBoundJCnt), sPassword1(UBoundJCnt), sName1(UBoundJCnt)
            icnt = 0

            For Each sData In s
                ' The first line is treated as a header and blank lines are ignored; each kept
                ' line must have at least five "|" fields (name, server, database, user,
                ' password), or indexing throws and the catch reports it.
                If icnt > 0 AndAlso Trim(sData) <> "" Then
                    sbOut = Split(sData, "|")
                    sServer1(jcnt) = sbOut(1)
                    sDB1(jcnt) = sbOut(2)
                    sUser1(jcnt) = sbOut(3)
                    sPassword1(jcnt) = sbOut(4)
                    sName1(jcnt) = sbOut(0)
                    ' jcnt packs entries from index 0, so combo box position N maps to array index
                    ' N.
                    jcnt = jcnt + 1
                End If
                icnt = icnt + 1
            Next

            For icnt = 0 To UBound(sName1)
                If sName1(icnt) <> Nothing Then
                    cbCompany.Items.Add(sName1(icnt))
                End If
            Next
        Catch ex As Exception
            MsgBox("Cannot load company list from Config.csv : " & ex.Message)
        End Try
    End Sub
    Private Sub ReleaseComObject(ByRef Reference As Object)
        Try
            ' ReleaseComObject returns the remaining reference count, so the loop repeats until it
            ' reaches zero; any exception is ignored and the reference is always cleared.
            While System.Runtime.InteropServices.Marshal.ReleaseComObject(Reference) > 0
            End While
        Catch
        Finally
            Reference = Nothing
        End Try
    End Sub

    Private Function closeExcel() As Int16
        Dim ct As Int16 = 0

        ' Every running process named Excel is killed; a failure is reported and the loop
        ' continues, and the return value counts only successful kills.
        For Each PList As Process In Process.GetProcessesByName("Excel")
            Try
                PList.Kill()
                ct = ct + 1
            Catch ex As Exception
                MsgBox("exception : " & ex.ToString)
            End Try
        Next

        closeExcel = ct

    End Function

    Private Sub cbCompany_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCompany.SelectionChangeCommitted
        sServer = sServer1(cbCompany.SelectedIndex)
        sDB = sDB1(cbCompany.SelectedIndex)
        sUser = sUser1(cbCompany.SelectedIndex)
        sPassword = sPassword1(cbCompany.SelectedIndex)
        sName = sName1(cbCompany.SelectedIndex)

        ' When both user and password are blank the string uses Windows integrated authentication;
        ' otherwise it uses a SQL login with a larger pool.
        If Trim(sUser) = "" And Trim(sPassword) = "" Then
            'New format conntection
            StrConn = "Server=" & sServer & ";Database=" & sDB & ";" & "Trusted_Connection=True;"
        Else
            'New format conntection
            StrConn = "Server=" & sServer & ";Database=" & sDB & ";User ID=" & sUser & ";Password=" & sPassword & ";Max Pool Size=1024;Enlist=true"
        End If

    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        sFlaglog = False

        Close()
    End Sub

    Public Sub CloseAllChildForm()
        For Each child As Form In Me.MdiChildren
            child.Close()
        Next
    End Sub

    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click

        If cbCompany.Text = "" Then
            MsgBox("กรุณาเลือก Company ก่อน Login เข้าระบบ")
        ElseIf txPassword.Text = "" Or txUser.Text = "" Then
            MsgBox("กรุณาป้อนค่า User ID หรือ Password ก่อน Login เข้าระบบ")
        Else

            'Test Port version
            Dim sSQL As String = "Select * from users where user_id = '" & Replace(txUser.Text, "'", "''") & "' and password = '" & Replace(CStr(encrypt(txPassword.Text)), "'", "''") & "'"

            'Open connect database
            If SqlConn.State <> ConnectionState.Open Then
                ' Connection errors are swallowed here and caught by the state check that follows.
                Try
                    SqlConn = Conn.OpenConnection(StrConn)
                Catch ex As Exception
                End Try
            End If
            If SqlConn Is Nothing OrElse SqlConn.State <> ConnectionState.Open Then
                MsgBox("Cannot connect to database")
                Exit Sub
            End If

            'Create temp super user login
            If txUser.Text = "super" And txPassword.Text = "<SUPER_USER_PASSWORD>" Then
                sLoginUser = "super"
                sLoginRole = "admin"


                Conn.CloseConnection(SqlConn)
                sFlaglog = True
                Close()

            Else
                'Login like normal user
                Ds = Conn.SelectDataset(sSQL, "user", SqlConn)
                Dt = Ds.Tables("user")

                'check user

                If Dt.Rows.Count = 0 Then
                    MsgBox("ไม่พบ User ID หรือ Password นี้ในระบบ")
                    Exit Sub
                Else
                    'มี user login
                    For Each row As Object In Dt.Rows
                        'User Login Success
                        sLoginUser = row("user_name").ToString

                        'Keap role permission

                        'Check null in role column
                        If IsDBNull(row("role").ToString) Then
                            sLoginRole = ""
                        Else
                            ' Only a role value of "1" grants admin; any other value leaves the
                            ' role empty.
                            If row("role").ToString = "1" Then 'admin
                                sLoginRole = "admin"
                            Else
                                sLoginRole = ""
                            End If
                        End If

                    Next row

                    Conn.CloseConnection(SqlConn)
                    sFlaglog = True
                    Close()

                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Produces a 10-character code: short input is padded to ten characters, then character i of
    ''' the result is taken from position ESC(i), shifted up by i and clamped into printable range.
    ''' Input longer than ten characters only has its first ten positions read. Empty input is not
    ''' handled, but btOk_Click rejects an empty password before calling this.
    ''' </summary>
    Private Function encrypt(ByVal as_pwd As String)
        Dim ESC(10), i, li_asc As Integer
        Dim li_len As Double
        Dim ls_pwd As String
        ESC(1) = 7
        ESC(2) = 3
        ESC(3) = 9
        ESC(4) = 6
        ESC(5) = 1
        ESC(6) = 10
        ESC(7) = 5
        ESC(8) = 8
        ESC(9) = 2
        ESC(10) = 4

        li_len = Len(as_pwd)

        ' The padding depends only on length, so "abc" becomes "abcabcdefg"; for i = 1, ESC(1) = 7
        ' picks "d" (100), plus 1 gives "e".
        Select Case li_len
            Case 1
                as_pwd = as_pwd + "abcdefghi"
            Case 2
                as_pwd = as_pwd + "abcdefgh"
            Case 3
                as_pwd = as_pwd + "abcdefg"
            Case 4
                as_pwd = as_pwd + "pqrstu"
            Case 5
                as_pwd = as_pwd + "klmno"
            Case 6
                as_pwd = as_pwd + "ghij"
            Case 7
                as_pwd = as_pwd + "def"
            Case 8
                as_pwd = as_pwd + "bc"
            Case 9
                as_pwd = as_pwd + "a"
        End Select

        For i = 1 To 10
            li_asc = Asc(Mid(as_pwd, ESC(i), 1)) + i

            ' Codes above 126 become 35 + i and codes below 32 become 59 + i, so every output
            ' character is printable.
            If li_asc > 126 Then
                li_asc = 35 + i
            Else
                If li_asc < 32 Then
                    li_asc = 59 + i
                End If
            End If
            ls_pwd = ls_pwd & Chr(li_asc)
        Next
        Return ls_pwd
    End Function

    Private Sub txPassword_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txPassword.KeyDown
        ' Pressing Enter in either text box runs the same login path as clicking OK.
        If e.KeyCode = Keys.Enter Then
            btOk_Click(sender, e)
        End If
    End Sub

    Private Sub txUser_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txUser.KeyDown
        If e.KeyCode = Keys.Enter Then
            btOk_Click(sender, e)
        End If
    End Sub
End Class
