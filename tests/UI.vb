Imports System.Threading
Imports System.Reflection

' Test harness: runs every step of a test on one UI thread (as the program runs on one), answers the
' message boxes and modal dialogs that a step opens, and starts the program once, as a person does.
Public Module UI
    Private host As Form
    Private uiThread As Thread
    Private ReadOnly started As New ManualResetEvent(False)
    Private ReadOnly handling As New HashSet(Of Form)

    ' Texts of the message boxes answered since the last ClearMessages.
    Public ReadOnly Messages As New List(Of String)
    ' Answer given to the next message boxes (Yes/OK by default).
    Public Answer As DialogResult = DialogResult.Yes
    ' Handlers for modal forms, by form class name; each is used once, in order.
    Private ReadOnly dialogs As New Dictionary(Of String, Queue(Of Action(Of Form)))

    Public ReadOnly Property AppDir As String
        Get
            Return IO.Path.GetDirectoryName(GetType(ZenneLin.MainMenu).Assembly.Location)
        End Get
    End Property

    Private Sub EnsureStarted()
        If uiThread IsNot Nothing Then Return
        uiThread = New Thread(AddressOf Pump)
        uiThread.SetApartmentState(ApartmentState.STA)
        uiThread.IsBackground = True
        uiThread.Start()
        started.WaitOne()
    End Sub

    Private Sub Pump()
        host = New Form With {.ShowInTaskbar = False, .Opacity = 0, .Text = "test host"}
        Dim tm As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler tm.Tick, AddressOf OnTick
        tm.Start()
        AddHandler host.Load, Sub() started.Set()
        Application.Run(host)
    End Sub

    ' Runs a step on the UI thread and waits for it; an exception in the step fails the test.
    Public Sub Run(ByVal action As Action, Optional ByVal timeoutSeconds As Integer = 180)
        EnsureStarted()
        Dim err As Exception = Nothing
        Dim ar = host.BeginInvoke(New MethodInvoker(Sub()
                                                         Try
                                                             action()
                                                         Catch ex As Exception
                                                             err = ex
                                                         End Try
                                                     End Sub))
        If Not ar.AsyncWaitHandle.WaitOne(timeoutSeconds * 1000) Then
            Throw New TimeoutException("UI step did not end; open forms: " & OpenFormNames())
        End If
        If err IsNot Nothing Then Throw New Exception("UI step failed: " & err.Message, err)
    End Sub

    Public Function RunGet(Of T)(ByVal f As Func(Of T)) As T
        Dim r As T
        Run(Sub() r = f())
        Return r
    End Function

    ' The next modal form of this class is handed to handler (which fills it and clicks its button).
    Public Sub OnDialog(ByVal formName As String, ByVal handler As Action(Of Form))
        SyncLock dialogs
            If Not dialogs.ContainsKey(formName) Then dialogs(formName) = New Queue(Of Action(Of Form))
            dialogs(formName).Enqueue(handler)
        End SyncLock
    End Sub

    Public Sub ClearMessages()
        SyncLock Messages
            Messages.Clear()
        End SyncLock
        Answer = DialogResult.Yes
    End Sub

    Public Function AllMessages() As String
        SyncLock Messages
            Return String.Join(" | ", Messages)
        End SyncLock
    End Function

    Private Function OpenFormNames() As String
        Dim names As New List(Of String)
        Try
            For Each f As Form In Application.OpenForms
                names.Add(f.GetType().Name)
            Next
        Catch
        End Try
        Return String.Join(", ", names)
    End Function

    Private Sub OnTick(ByVal sender As Object, ByVal e As EventArgs)
        Dim forms As New List(Of Form)
        For Each f As Form In Application.OpenForms
            forms.Add(f)
        Next
        For Each f In forms
            If handling.Contains(f) OrElse f.IsDisposed OrElse Not f.Visible Then Continue For
            Dim name = f.GetType().Name
            If name = "MessageBoxForm" Then
                handling.Add(f)
                Dim fld = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                SyncLock Messages
                    Messages.Add(CStr(fld.GetValue(f)))
                End SyncLock
                Dim buttons = CType(f.GetType().GetField("msgbox_buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), MessageBoxButtons)
                Dim result = Answer
                If buttons = MessageBoxButtons.OK Then result = DialogResult.OK
                If buttons = MessageBoxButtons.OKCancel AndAlso result = DialogResult.Yes Then result = DialogResult.OK
                If buttons = MessageBoxButtons.OKCancel AndAlso result = DialogResult.No Then result = DialogResult.Cancel
                f.DialogResult = result
                f.Close()
                handling.Remove(f)
                Return
            End If
            Dim handler As Action(Of Form) = Nothing
            SyncLock dialogs
                If f.Modal AndAlso dialogs.ContainsKey(name) AndAlso dialogs(name).Count > 0 Then handler = dialogs(name).Dequeue()
            End SyncLock
            If handler IsNot Nothing Then
                ' Posted to the dialog's own loop, so the timer goes on answering what the handler opens.
                handling.Add(f)
                Dim dlg = f
                f.BeginInvoke(New MethodInvoker(Sub()
                                                    Try
                                                        handler(dlg)
                                                    Finally
                                                        handling.Remove(dlg)
                                                    End Try
                                                End Sub))
                Return
            End If
        Next
    End Sub

    ' Reads a Friend/Private field of a form (its controls) by name.
    Public Function Field(Of T)(ByVal owner As Object, ByVal name As String) As T
        Dim ty = owner.GetType()
        While ty IsNot Nothing
            Dim fi = ty.GetField(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
            If fi IsNot Nothing Then Return CType(fi.GetValue(owner), T)
            Dim pi = ty.GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
            If pi IsNot Nothing Then Return CType(pi.GetValue(owner, Nothing), T)
            ty = ty.BaseType
        End While
        Throw New MissingFieldException(owner.GetType().Name, name)
    End Function
End Module
