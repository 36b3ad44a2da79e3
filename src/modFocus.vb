''' <summary>
''' Focus under Mono's WinForms, where the program runs (Xvfb, no window manager).
''' </summary>
Module modFocus
    ''' <summary>
    ''' Puts the cursor back in a field whose Leave check refused the entry and showed a message.
    ''' Under Mono the message box opens while the click that left the field is still under way:
    ''' the clicked control keeps the mouse (its button-up went to the message box), so every later
    ''' click goes to it and leaves the field again, and a Select inside Leave is undone by the focus
    ''' change still running. So the cursor goes back once that click is over, and the clicked
    ''' control lets go of the mouse.
    ''' </summary>
    Public Sub SelectAgain(ByVal ctl As Control)
        Dim frm As Form = ctl.FindForm()
        frm.BeginInvoke(New MethodInvoker(Sub()
                                              If frm.ActiveControl IsNot Nothing Then frm.ActiveControl.Capture = False
                                              ctl.Focus()
                                          End Sub))
    End Sub

    ''' <summary>
    ''' As on Windows, a combo box whose list the user drops down takes the focus, so its Leave and
    ''' LostFocus code runs when the user moves on. Under Mono a click gives a combo box the focus
    ''' only while its form holds the keyboard focus, and a closed dialog or message box leaves it
    ''' nowhere (Mono asks the window manager to give it back).
    ''' </summary>
    Public Sub FocusOnDropDown(ByVal parent As Control)
        For Each c As Control In parent.Controls
            If TypeOf c Is ComboBox Then AddHandler CType(c, ComboBox).DropDown, Sub(s, e) CType(s, Control).Focus()
            If TypeOf c Is ComboBox Then PickAsOnWindows(CType(c, ComboBox))
            FocusOnDropDown(c)
        Next
    End Sub

    ''' <summary>
    ''' As on Windows, every pick in a combo box registers. Under Mono (whose ComboBox has a
    ''' listbox_ctrl) Text = "" keeps the old item selected, so picking it again changed nothing;
    ''' Return or Escape, which reach its text box as key presses, leave no item selected though the
    ''' box shows one; Return in an open list and Up or Down in a closed box raise no
    ''' SelectionChangeCommitted; and a click on a list that is empty until its DropDown handler
    ''' fills it raises DropDown but opens no list.
    ''' </summary>
    Private Sub PickAsOnWindows(ByVal cb As ComboBox)
        Dim field = Function(name As String) GetType(ComboBox).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If field("listbox_ctrl") Is Nothing Then Return
        Dim commit = Sub() GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(cb, New Object() {EventArgs.Empty})
        AddHandler cb.TextChanged, Sub(s, e) If cb.Text = "" Then field("selected_index").SetValue(cb, -1)
        AddHandler cb.KeyPress, Sub(s, e) If e.KeyChar = ChrW(Keys.Return) OrElse e.KeyChar = ChrW(Keys.Escape) Then e.Handled = True
        AddHandler cb.PreviewKeyDown, Sub(s, e)
                                          Dim was As Integer = cb.SelectedIndex
                                          If (e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Down) AndAlso Not cb.DroppedDown Then cb.BeginInvoke(New MethodInvoker(Sub() If cb.SelectedIndex <> was Then commit()))
                                          If e.KeyCode <> Keys.Return OrElse Not cb.DroppedDown Then Return
                                          cb.DroppedDown = False
                                          If cb.SelectedIndex <> -1 Then commit()
                                      End Sub
        AddHandler cb.DropDown, Sub(s, e) If Control.MouseButtons = MouseButtons.Left AndAlso field("listbox_ctrl").GetValue(cb) Is Nothing AndAlso cb.Items.Count > 0 Then cb.DroppedDown = True
    End Sub

    ' True where the program runs under Mono, whose WinForms the mends here and in Cls_EntryGrid are for.
    Friend ReadOnly bMono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing

    ''' <summary>
    ''' Opens or closes a combo box's list and leaves the text typed in it, as on Windows. Under Mono the
    ''' list, as it opens or closes, puts the first item that starts with the typed text in the box, all
    ''' selected, so the next key replaces it (the lists close on Shift, before a capital, and on
    ''' Backspace, and open on the next key).
    ''' </summary>
    Public Sub DropList(ByVal cb As ComboBox, ByVal dropped As Boolean)
        Dim typed As String = cb.Text, at As Integer = cb.SelectionStart
        cb.DroppedDown = dropped
        If bMono AndAlso typed <> "" AndAlso cb.Text <> typed AndAlso cb.Text.StartsWith(typed, StringComparison.CurrentCultureIgnoreCase) Then
            cb.Text = typed
            cb.Select(at, 0)
        End If
    End Sub
End Module
