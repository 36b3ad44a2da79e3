Imports System.Reflection
Imports ZenneLin

' Starts the program once for all tests, as a person does: MainMenu (the program's main form) loads,
' Select_company asks for the company and the login, the start steps run and mainscreen opens.
Public Module App
    Public Const User As String = "admin"
    Public Const Password As String = "admin"
    Private mainForm As MainMenu
    ' The MDI children the start left open (later tests close them when they open other forms).
    Public ReadOnly ChildrenAtStart As New List(Of Form)

    Public ReadOnly Property Main As MainMenu
        Get
            Start()
            Return mainForm
        End Get
    End Property

    Public Sub Start()
        If mainForm IsNot Nothing Then Return
        IO.Directory.SetCurrentDirectory(UI.AppDir)
        UI.OnDialog("Select_company", Sub(f) Login(CType(f, Select_company), User, Password))
        UI.Run(Sub()
                   mainForm = Global.ZenneLin.My.MyProject.Forms.MainMenu
                   mainForm.Show()
                   ChildrenAtStart.AddRange(mainForm.MdiChildren)
               End Sub, 600)
    End Sub

    ' What a person does in the login dialog: pick the first company, type the user and password, press OK.
    Public Sub Login(ByVal dlg As Select_company, ByVal userId As String, ByVal pwd As String)
        Pick(dlg.cbCompany, 0)
        dlg.txUser.Text = userId
        dlg.txPassword.Text = pwd
        dlg.btOk.PerformClick()
    End Sub

    ' Chooses an item of a combo box the way the mouse does, so SelectionChangeCommitted runs.
    Public Sub Pick(ByVal cb As ComboBox, ByVal index As Integer)
        cb.SelectedIndex = index
        GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(cb, New Object() {EventArgs.Empty})
    End Sub

    ' Opens a form from a menu item of MainMenu and returns the MDI child it shows.
    Public Function OpenFromMenu(Of T As Form)(ByVal item As ToolStripMenuItem) As T
        Return UI.RunGet(Function()
                             item.PerformClick()
                             For Each f In Main.MdiChildren
                                 If TypeOf f Is T AndAlso Not f.IsDisposed Then Return CType(f, T)
                             Next
                             Return Nothing
                         End Function)
    End Function

    ' Runs SQL on the program's database through the program's own Cls_connection.
    Public Function Query(ByVal sql As String) As DataTable
        Dim conn As New Cls_connection(modGParam.StrConn)
        Dim c = conn.OpenConnection()
        Try
            Return conn.SelectDataset(sql, "t", c).Tables("t")
        Finally
            conn.CloseConnection(c)
        End Try
    End Function

    Public Function Exec(ByVal sql As String) As Boolean
        Dim conn As New Cls_connection(modGParam.StrConn)
        Dim c = conn.OpenConnection()
        Try
            Return conn.Update_Insert_Delete_Data(sql, c)
        Finally
            conn.CloseConnection(c)
        End Try
    End Function
End Module
