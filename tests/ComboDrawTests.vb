Imports System.Drawing
Imports System.Reflection
Imports ZenneLin

' Issue 23: what the drop-down lists show and what is typed into them, with the mouse and keys of a
' person: X button and key events sent to the program's own windows (FocusTests.ClickAt for clicks).
Public Class ComboDrawTests

    Private Declare Ansi Function XStringToKeysym Lib "libX11.so.6" (ByVal name As String) As IntPtr
    Friend Declare Function XKeysymToKeycode Lib "libX11.so.6" (ByVal display As IntPtr, ByVal keysym As IntPtr) As Byte

    ' A key pressed (type 2) or let go (3) in an X window, with the modifier state (1: Shift held).
    Friend Shared Sub SendKey(ByVal win As IntPtr, ByVal t As Integer, ByVal code As Integer, ByVal state As Integer)
        Dim display = FocusTests.display
        Dim ev As New FocusTests.XButtonEvent With {.type = t, .send_event = 1, .display = display, .window = win, .root = FocusTests.XDefaultRootWindow(display),
                                                    .time = New IntPtr(Environment.TickCount), .state = state, .button = code, .same_screen = 1}
        FocusTests.XSendEvent(display, win, 0, New IntPtr(If(t = 2, 1, 2)), ev)
        FocusTests.XFlush(display)
        Threading.Thread.Sleep(300)
    End Sub

    ' Types a text into a combo box's text field as a keyboard does: each key pressed and let go, a
    ' capital letter with Shift held down around it, ControlChars.Back as Backspace.
    Private Shared Sub TypeInto(ByVal cb As ComboBox, ByVal text As String)
        Dim win = FocusTests.ClientWindow(FocusTests.Inner(cb, "textbox_ctrl"))
        If FocusTests.display = IntPtr.Zero Then FocusTests.display = FocusTests.XOpenDisplay(IntPtr.Zero)
        Dim display = FocusTests.display
        Dim shift = XKeysymToKeycode(display, XStringToKeysym("Shift_L"))
        Dim send = Sub(t As Integer, code As Integer, state As Integer) SendKey(win, t, code, state)
        For Each ch In text
            Dim code = XKeysymToKeycode(display, XStringToKeysym(If(ch = ControlChars.Back, "BackSpace", ch.ToString())))
            Dim up = Char.IsUpper(ch)
            If up Then send(2, shift, 0)
            send(2, code, If(up, 1, 0))
            send(3, code, If(up, 1, 0))
            If up Then send(3, shift, 1)
        Next
        Threading.Thread.Sleep(1000)
    End Sub

    ' Manifest Schedule: the Berth No list opened with the mouse. Each row shows its berth (ink on the
    ' row), so a berth can be picked by what it says.
    <Fact>
    Public Sub BerthListRowsShowTheirText()
        App.Start()
        Berth("ZDR1", "ZL DRAWN BERTH")
        Dim f = App.OpenFromMenu(Of frmVessel)(App.Main.VesselScheduleToolStripMenuItem)
        Dim cb = f.txBerthNo
        FocusTests.ClickAt(cb, cb.Width - 8, cb.Height \ 2)
        If Not UI.RunGet(Function() cb.DroppedDown) Then FocusTests.ClickAt(cb, cb.Width - 8, cb.Height \ 2)
        Dim lb = FocusTests.Inner(cb, "listbox_ctrl")
        Dim rows = UI.RunGet(Function() Math.Min(cb.Items.Count, cb.MaxDropDownItems))
        Dim h = UI.RunGet(Function() cb.ItemHeight)
        Dim shot = UI.RunGet(Function()
                                 Dim r = lb.RectangleToScreen(lb.ClientRectangle)
                                 Dim bmp As New Bitmap(r.Width, r.Height)
                                 Graphics.FromImage(bmp).CopyFromScreen(r.Location, Point.Empty, r.Size)
                                 Return bmp
                             End Function)
        Assert.True(rows > 0)
        For i = 0 To rows - 1
            ' Pixels of the row other than its background (the colour at its left edge).
            Dim back = shot.GetPixel(1, i * h + 1)
            Dim ink = 0
            For y = i * h + 1 To i * h + h - 2
                For x = 2 To shot.Width \ 2
                    If shot.GetPixel(x, y) <> back Then ink += 1
                Next
            Next
            Assert.True(ink > 10, "row " & i & " of the Berth No list is blank")
        Next
        UI.Run(Sub()
                   cb.DroppedDown = False
                   f.Close()
               End Sub)
    End Sub

    ' Manifest Schedule: a callsign typed into the Callsign box on the keyboard (capitals with Shift, a
    ' wrong last key put right with Backspace), the rest filled in and Save clicked. The schedule is
    ' saved under the callsign as typed.
    <Fact>
    Public Sub CallsignTypedWithShiftSavedAsTyped()
        App.Start()
        ShipAgent("ZLTYAG", "ZL TYPED AGENT", "0105500000744", "000003")
        Callsign("QZCS1", "ZL TYPED STAR", "ZLTYAG")
        Port("THZTA", "ZL TYPED PORT")
        App.Exec("Delete From vessel_edi Where voyage = 'T501N'")
        Dim f = App.OpenFromMenu(Of frmVessel)(App.Main.VesselScheduleToolStripMenuItem)
        UI.Run(Sub() f.btnAdd.PerformClick())
        FocusTests.ClickAt(FocusTests.Inner(f.cmbCallsign, "textbox_ctrl"), 5, 5)
        TypeInto(f.cmbCallsign, "QZCS2" & ControlChars.Back & "1")
        Assert.Equal("QZCS1", UI.RunGet(Function() f.cmbCallsign.Text))
        UI.ClearMessages()
        UI.Run(Sub()
                   f.txVoy.Text = "T501N"
                   TypeAndLeave(f.txPOD, "THZTA")
                   PickFromList(f.cmbProcess, "Import")
               End Sub)
        FocusTests.ClickAt(f.btnSave, 10, 10)
        Assert.Contains("Update Success", UI.AllMessages())
        Assert.Equal("QZCS1", Scalar("Select callsign From vessel_edi Where voyage = 'T501N'"))
        UI.Run(Sub() f.Close())
    End Sub
End Class
