Imports System.Reflection
Imports ZenneLin

' Issue 20: the focus the user's way under Mono. The clicks are X button events sent to the program's
' own windows, so Mono takes them as a person's mouse (its capture and focus rules), not as PerformClick.
Public Class FocusTests

    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Explicit, Size:=192)>
    Friend Structure XButtonEvent
        <Runtime.InteropServices.FieldOffset(0)> Public type As Integer
        <Runtime.InteropServices.FieldOffset(16)> Public send_event As Integer
        <Runtime.InteropServices.FieldOffset(24)> Public display As IntPtr
        <Runtime.InteropServices.FieldOffset(32)> Public window As IntPtr
        <Runtime.InteropServices.FieldOffset(40)> Public root As IntPtr
        <Runtime.InteropServices.FieldOffset(56)> Public time As IntPtr
        <Runtime.InteropServices.FieldOffset(64)> Public x As Integer
        <Runtime.InteropServices.FieldOffset(68)> Public y As Integer
        <Runtime.InteropServices.FieldOffset(72)> Public x_root As Integer
        <Runtime.InteropServices.FieldOffset(76)> Public y_root As Integer
        <Runtime.InteropServices.FieldOffset(80)> Public state As Integer
        <Runtime.InteropServices.FieldOffset(84)> Public button As Integer
        <Runtime.InteropServices.FieldOffset(88)> Public same_screen As Integer
    End Structure
    Friend Declare Function XOpenDisplay Lib "libX11.so.6" (ByVal name As IntPtr) As IntPtr
    Friend Declare Function XDefaultRootWindow Lib "libX11.so.6" (ByVal display As IntPtr) As IntPtr
    Friend Declare Function XSendEvent Lib "libX11.so.6" (ByVal display As IntPtr, ByVal w As IntPtr, ByVal propagate As Integer, ByVal mask As IntPtr, ByRef ev As XButtonEvent) As Integer
    Friend Declare Function XFlush Lib "libX11.so.6" (ByVal display As IntPtr) As Integer

    Friend Shared display As IntPtr
    Friend Shared clock As Integer = 100000

    ' The X window Mono draws a control's inside in, which takes its mouse and keys.
    Friend Shared Function ClientWindow(ByVal ctl As Control) As IntPtr
        Return UI.RunGet(Function()
                             Dim hwndType = GetType(Control).Assembly.GetType("System.Windows.Forms.Hwnd")
                             Dim hwnd = hwndType.GetMethod("ObjectFromHandle", BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, New Object() {ctl.Handle})
                             Return CType(hwndType.GetField("client_window", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(hwnd), IntPtr)
                         End Function)
    End Function

    ' A click of the left button at (x, y) of a control: press and release, as the X server hands them
    ' to the program (to the control's client window); then the time a person takes to look.
    Friend Shared Sub ClickAt(ByVal ctl As Control, ByVal x As Integer, ByVal y As Integer)
        Dim win = ClientWindow(ctl)
        Dim scr = UI.RunGet(Function() ctl.PointToScreen(New Drawing.Point(x, y)))
        If display = IntPtr.Zero Then display = XOpenDisplay(IntPtr.Zero)
        clock += 1000
        For Each t In {4, 5}
            Dim ev As New XButtonEvent With {.type = t, .send_event = 1, .display = display, .window = win, .root = XDefaultRootWindow(display),
                                            .time = New IntPtr(clock + t), .x = x, .y = y, .x_root = scr.X, .y_root = scr.Y,
                                            .state = If(t = 5, &H100, 0), .button = 1, .same_screen = 1}
            XSendEvent(display, win, 0, New IntPtr(If(t = 4, 4, 8)), ev)
        Next
        XFlush(display)
        Threading.Thread.Sleep(1500)
    End Sub

    Friend Shared Function Inner(ByVal cb As ComboBox, ByVal field As String) As Control
        Return UI.RunGet(Function() CType(GetType(ComboBox).GetField(field, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(cb), Control))
    End Function

    ' Master Sea Cargo, after Select Vessel: Container Operator picked from its list with the mouse, then
    ' Save Header clicked. The operator is stored by tax ID with its branch.
    <Fact>
    Public Sub MmanOperatorPickedWithTheMouseSavedByTaxIdAndBranch()
        Dim arrival As New Date(2031, 8, 5, 6, 0, 0)
        App.Start()
        ' Codes that come first in the operator list (it follows the agent code), so both show without scrolling.
        ShipAgent("AAFOC1", "ZL FOCUS FIRST AGENT COMPANY LIMITED", "0105500000611", "000000")
        ShipAgent("AAFOC2", "ZL FOCUS SECOND OPERATOR COMPANY LIMITED", "0105500000622", "000001")
        Callsign("ZLFO01", "ZL FOCUS STAR", "AAFOC1")
        App.Exec("Delete From hman_edi Where callsign = 'ZLFO01'")
        modGParam.sReferenceNo = ""
        VesselRow(900601, "ZLFO01", "F601S", arrival, "23", "THZMA", "AAFOC1", "0105500000611", "RCVF601S")
        Dim f = App.OpenFromMenu(Of frmMMAN)(App.Main.MasterSeaCargoToolStripMenuItem)
        OnSelectVessel(arrival, "F601S")
        UI.Run(Sub() UI.Field(Of Button)(f, "btVessel").PerformClick())
        Dim cb = UI.Field(Of ComboBox)(f, "cbOperator")
        Assert.Equal("0105500000611", UI.RunGet(Function() cb.Text))

        UI.ClearMessages()
        ClickAt(cb, cb.Width - 8, cb.Height \ 2)
        Assert.Equal("ZL FOCUS SECOND OPERATOR COMPANY LIMITED", UI.RunGet(Function() cb.GetItemText(cb.Items(1))))
        ClickAt(Inner(cb, "listbox_ctrl"), 10, cb.ItemHeight + cb.ItemHeight \ 2 + 1)
        ClickAt(UI.Field(Of Button)(f, "btHSave"), 10, 10)
        Assert.Contains("Save Header Success", UI.AllMessages())
        Dim h = App.Query("Select container_opt_tax_id, container_opt_branch From hman_edi Where callsign = 'ZLFO01'")
        Assert.Equal(1, h.Rows.Count)
        Assert.Equal("0105500000622", h.Rows(0)(0).ToString())
        Assert.Equal("000001", h.Rows(0)(1).ToString())
        UI.Run(Sub() f.Close())
    End Sub

    ' Vessel Schedule: a wrong weight unit, the next field clicked, the message; then the unit box clicked,
    ' the unit put right and Save clicked. The message comes once and the schedule is saved.
    <Fact>
    Public Sub CusrepWrongUnitRefusedOnceThenCorrectedAndSaved()
        Dim arrival As New Date(2031, 8, 6, 6, 0, 0)
        App.Start()
        modGParam.sReferenceNo = ""
        ShipAgent("ZLFOAG", "ZL FOCUS AGENT", "0105500000633", "000002")
        Callsign("ZLFO02", "ZL FOCUS MOON", "ZLFOAG")
        Port("THZCA", "ZL CUSREP PORT")
        Port("SGZCB", "ZL LAST PORT")
        Port("HKZCC", "ZL NEXT PORT")
        Berth("ZCB1", "ZL BERTH ONE")
        App.Exec("Delete From cusrep_det_edi Where reference_no In (Select reference_no From cusrep_edi Where callsign = 'ZLFO02')")
        App.Exec("Delete From cusrep_edi Where callsign = 'ZLFO02'")
        VesselRow(900602, "ZLFO02", "F602S", arrival, "23", "THZCA", "ZLFOAG", "0105500000633", "")
        Dim f = App.OpenFromMenu(Of frmCusrep)(App.Main.VesselScheduleToolStripMenuItem1)
        OnSelectVessel(arrival, "F602S")
        UI.Run(Sub()
                   f.btnVessel.PerformClick()
                   PickFromList(f.cbModTran, "1 |")
                   Raise(f.cbModTran, "Leave")
                   f.txMaster.Text = "ZL FOCUS MASTER"
                   TypeAndLeave(f.txLastport, "SGZCB")
                   TypeAndLeave(f.txNextport, "HKZCC")
                   TypeAndLeave(f.txBerthNo, "ZCB1")
                   TypeAndLeave(f.txGWeight, "2500")
               End Sub)
        ClickAt(Inner(f.cbUnit, "textbox_ctrl"), 5, 5)
        UI.Run(Sub() f.cbUnit.Text = "LBR")

        UI.ClearMessages()
        ClickAt(f.txGWeight, 5, 5)
        Assert.Equal({"ไม่พบ Weight Unit นี้ในระบบกรุณาป้อนใหม่"}, UI.Messages.ToArray())
        ClickAt(Inner(f.cbUnit, "textbox_ctrl"), 5, 5)
        UI.Run(Sub() f.cbUnit.Text = "KGM")
        ClickAt(f.btnSave, 10, 10)
        Assert.Equal("ไม่พบ Weight Unit นี้ในระบบกรุณาป้อนใหม่", UI.Messages(0))
        Assert.Contains("Update Success", UI.AllMessages())
        Assert.Equal(1, UI.Messages.FindAll(Function(m) m.StartsWith("ไม่พบ Weight Unit")).Count)
        Assert.Equal("KGM", Scalar("Select d.unit_of_wt From cusrep_det_edi d Join cusrep_edi h On h.reference_no = d.reference_no Where h.callsign = 'ZLFO02'"))
        UI.Run(Sub() f.Close())
    End Sub
End Class
