Imports Xunit
Imports ZenneLin

' Job 3: Management: User Management (FrmUser), Re-Build Index Response, Update Database.
Public Class ManagementTests
    Private Shared Sub PickUser(ByVal frm As FrmUser, ByVal userId As String)
        Dim item = frm.lst_user.Items.Cast(Of ListViewItem).Single(Function(i) i.SubItems(1).Text = userId)
        item.Selected = True
        Raise(frm.lst_user, "Click")
    End Sub

    ' Add, the new user's fields typed (role user), Save: saved.
    Private Shared Sub AddUser(ByVal frm As FrmUser, ByVal userId As String, ByVal password As String, ByVal name As String)
        UI.ClearMessages()
        UI.Run(Sub()
                   frm.btn_add.PerformClick()
                   frm.txt_user.Text = userId : frm.txt_password.Text = password
                   frm.txt_name.Text = name : frm.cb_role.Text = "user"
                   frm.btn_save.PerformClick()
               End Sub)
        Assert.Equal("Update Success", UI.AllMessages())
    End Sub

    ' Logs in through the login dialog; returns the name and role logged in (Nothing when refused)
    ' and puts back the tests' own login.
    Private Shared Function LoginAs(ByVal userId As String, ByVal password As String) As String()
        Dim role = modGParam.sLoginRole, user = modGParam.sLoginUser
        modGParam.sFlaglog = False
        UI.OnDialog("Select_company", Sub(f) App.Login(CType(f, Select_company), userId, password))
        UI.Run(Sub()
                   Using d As New Select_company
                       d.ShowDialog()
                   End Using
               End Sub)
        Dim who = If(modGParam.sFlaglog, New String() {modGParam.sLoginUser, modGParam.sLoginRole}, Nothing)
        modGParam.sLoginRole = role : modGParam.sLoginUser = user
        Return who
    End Function

    <Fact>
    Public Sub UserAddEditDelete()
        Dim frm = App.OpenFromMenu(Of FrmUser)(App.Main.UserManagementToolStripMenuItem)
        AddUser(frm, "p6clerk", "clerk61", "P6 Clerk")
        Dim row = App.Query("select * from users where user_id = 'p6clerk'").Rows(0)
        Dim scrambled = row("password").ToString
        Assert.Equal(10, scrambled.Length)
        Assert.NotEqual("clerk61", scrambled)
        Assert.Equal({"P6 Clerk", "2"}, {row("user_name").ToString, row("role").ToString})

        ' The scrambled password is the one the login dialog checks.
        Assert.Equal({"P6 Clerk", ""}, LoginAs("p6clerk", "clerk61"))

        ' Edit: the list shows the password unscrambled; a blank password keeps the stored one.
        UI.ClearMessages()
        UI.Run(Sub()
                   PickUser(frm, "p6clerk")
                   Assert.Equal("clerk61", frm.txt_password.Text)
                   Assert.Equal("p6clerk", frm.txt_id.Text)
                   frm.txt_name.Text = "P6 Clerk Two" : frm.cb_role.Text = "admin" : frm.txt_password.Text = ""
                   frm.btn_save.PerformClick()
               End Sub)
        row = App.Query("select * from users where user_id = 'p6clerk'").Rows(0)
        Assert.Equal({"P6 Clerk Two", "1", scrambled}, {row("user_name").ToString, row("role").ToString, row("password").ToString})

        UI.Run(Sub()
                   PickUser(frm, "p6clerk")
                   frm.btn_del.PerformClick()
               End Sub)
        Assert.Equal("Update Success | Update Success", UI.AllMessages())
        Assert.Equal(0, App.Query("select * from users where user_id = 'p6clerk'").Rows.Count)
        Assert.False(UI.RunGet(Function() frm.lst_user.Items.Cast(Of ListViewItem).Any(Function(i) i.SubItems(1).Text = "p6clerk")))
        UI.Run(Sub() frm.Close())
    End Sub

    ' A password of one to three characters is saved, logs in, and shows unscrambled in the list.
    <Fact>
    Public Sub ShortPasswordSavesAndLogsIn()
        Dim frm = App.OpenFromMenu(Of FrmUser)(App.Main.UserManagementToolStripMenuItem)
        App.Exec("delete from users where user_id = 'p35short'")
        AddUser(frm, "p35short", "ab1", "P35 Short")
        Assert.Equal("P35 Short", LoginAs("p35short", "ab1")(0))
        UI.Run(Sub()
                   PickUser(frm, "p35short")
                   Assert.Equal("ab1", frm.txt_password.Text)
                   frm.Close()
               End Sub)
    End Sub

    ' Delete with no user picked deletes nothing and says so.
    <Fact>
    Public Sub UserDeleteWithoutPickIsUnsuccessful()
        Dim frm = App.OpenFromMenu(Of FrmUser)(App.Main.UserManagementToolStripMenuItem)
        Dim before = App.Query("select * from users").Rows.Count
        UI.ClearMessages()
        UI.Run(Sub()
                   frm.btn_add.PerformClick()
                   frm.btn_del.PerformClick()
                   frm.Close()
               End Sub)
        Assert.Equal("Update Unsuccess", UI.AllMessages())
        Assert.Equal(before, App.Query("select * from users").Rows.Count)
    End Sub

    <Fact>
    Public Sub RebuildIndexResponseCompletes()
        App.Start()
        UI.ClearMessages()
        UI.Run(Sub() App.Main.ReBuildIndexResponseToolStripMenuItem.PerformClick())
        Assert.Equal("Re - Build Index Response Completed", UI.AllMessages())
    End Sub

    ' The Update Database item is hidden; the form works when its handler opens it.
    <Fact>
    Public Sub UpdateVersionRunsAndCloses()
        Dim frm = App.OpenFromMenu(Of FrmUpdateVersion)(App.Main.UpdateDatabaseToolStripMenuItem)
        Assert.NotNull(frm)
        UI.ClearMessages()
        UI.Run(Sub()
                   Assert.Equal(35, frm.ProgressBar1.Maximum)
                   frm.btNewUpdate.PerformClick()
               End Sub)
        Assert.Equal("Database had been updated to ZenneLin version 1.0.0.1 successfully", UI.AllMessages())
        Assert.True(UI.RunGet(Function() frm.IsDisposed OrElse Not frm.Visible))
        Assert.True(IO.Directory.Exists(modGParam.sPathLog))
    End Sub
End Class
