Imports System.Reflection
Imports ZenneLin

' Issue 23: picks from drop-down lists with the mouse and the keyboard register as on Windows. The clicks
' and keys are X events sent to the program's windows (FocusTests' helpers).
Public Class ComboPickTests
    ' A key pressed and released (X keysym: Down FF54, Return FF0D); Mono hands it to the focused control.
    Friend Shared Sub Press(ByVal ctl As Control, ByVal keysym As Integer)
        Dim win = UI.RunGet(Function() ctl.Handle)
        If FocusTests.display = IntPtr.Zero Then FocusTests.display = FocusTests.XOpenDisplay(IntPtr.Zero)
        Dim code = ComboDrawTests.XKeysymToKeycode(FocusTests.display, New IntPtr(keysym))
        ComboDrawTests.SendKey(win, 2, code, 0)
        ComboDrawTests.SendKey(win, 3, code, 0)
        Threading.Thread.Sleep(700)
    End Sub

    ' Opens a combo's list with a click on its button and clicks the item at index.
    Private Shared Sub PickWithMouse(ByVal cb As ComboBox, ByVal index As Integer)
        FocusTests.ClickAt(cb, cb.Width - 8, cb.Height \ 2)
        FocusTests.ClickAt(FocusTests.Inner(cb, "listbox_ctrl"), 10, cb.ItemHeight * index + cb.ItemHeight \ 2 + 1)
    End Sub

    ' Ship Agent Operator: a line saved (its fields are then cleared with Text = ""), and the next line
    ' given the same weight unit from the list. Both lines are saved with it.
    <Fact>
    Public Sub SaoperSameWeightUnitPickedForTheNextLine()
        App.Start()
        modGParam.sReferenceNo = ""
        ProfileCompany()
        ShipAgent("ZLCPOA", "ZL PICK OPERATOR ONE", "0105500000711", "000011")
        ShipAgent("ZLCPOB", "ZL PICK OPERATOR TWO", "0105500000722", "000012")
        Callsign("ZLCP01", "ZL PICK STAR", "ZLCPOA")
        Port("THZCP", "ZL PICK PORT")
        App.Exec("Delete From RFPKG Where G_UNITC = 'ZQ'")
        Assert.True(App.Exec("Insert Into RFPKG (G_UNITC, G_UNITN) Values ('ZQ','ZL PACKAGE ZQ')"))
        App.Exec("Delete From mman_bl_edi Where callsign = 'ZLCP01'")
        App.Exec("Delete From mman_edi Where callsign = 'ZLCP01'")
        Dim arrival As New Date(2031, 9, 1, 8, 0, 0)
        VesselRow(900701, "ZLCP01", "P701N", arrival, "23", "THZCP", "ZLCPOA", "0105500000711", "ZLRCV0000701")
        Dim f = App.OpenFromMenu(Of frmSOAMAN)(App.Main.ShipAgentOperatorToolStripMenuItem)
        OnSelectVessel(arrival, "P701N")
        UI.Run(Sub()
                   f.btVessel.PerformClick()
                   f.txRCVNo.Text = "ZLRCV0000701"
               End Sub)
        For Each op In {"ZL PICK OPERATOR ONE", "ZL PICK OPERATOR TWO"}
            UI.Run(Sub()
                       PickFromList(f.cbOperator, op)
                       Raise(f.cbOperator, "LostFocus")
                       TypeAndLeave(f.txGross, "300")
                   End Sub)
            PickWithMouse(f.cbGUnit, 0)
            UI.ClearMessages()
            UI.Run(Sub()
                       TypeAndLeave(f.txPackage, "12")
                       TypeAndLeave(f.cbPUnit, "ZQ")
                       TypeAndLeave(f.txNOHbl, "1")
                       TypeAndLeave(f.txNOCont, "1")
                       f.btSave.PerformClick()
                   End Sub)
            Assert.Equal({"Update Success"}, UI.Messages.ToArray())
        Next
        Assert.Equal("2", Scalar("Select count(*) From mman_bl_edi Where callsign = 'ZLCP01' and wt_unit = 'KGM'"))
        UI.Run(Sub() f.Close())
    End Sub

    ' Container List: Container Material's list opened with a click, the next item chosen with Down and
    ' taken with Return, then Save. The container is saved with that material.
    <Fact>
    Public Sub ClisMaterialTakenWithReturnAndSaved()
        App.Start()
        modGParam.sReferenceNo = ""
        ShipAgent("ZLCPAG", "ZL PICK CLIS AGENT", "0105500000733", "000013")
        Callsign("ZLCP02", "ZL PICK MOON", "ZLCPAG")
        Port("THZCP", "ZL PICK PORT")
        Port("CNZCP", "ZL PICK ORIGIN")
        For Each m In {"Y|ZL PICK STEEL", "X|ZL PICK ALUMINIUM"}
            App.Exec("Delete From container_material Where material_code = '" & m(0) & "'")
            Assert.True(App.Exec("Insert Into container_material (material_code, material_name) Values ('" & m(0) & "','" & m.Substring(2) & "')"))
        Next
        App.Exec("Delete From baplie_bl_edi Where callsign = 'ZLCP02'")
        App.Exec("Delete From baplie_edi Where callsign = 'ZLCP02'")
        Dim arrival As New Date(2031, 9, 2, 8, 0, 0)
        VesselRow(900702, "ZLCP02", "P702S", arrival, "23", "THZCP", "ZLCPAG", "0105500000733", "RCVP702S")
        Dim f = App.OpenFromMenu(Of frmCLIS)(App.Main.ContainerListToolStripMenuItem1)
        OnSelectVessel(arrival, "P702S")
        UI.ClearMessages()
        Dim c = Function(name As String) UI.Field(Of Control)(f, name)
        UI.Run(Sub()
                   f.btVessel.PerformClick()
                   CType(c("btHSave"), Button).PerformClick()
                   CType(c("btAdd"), Button).PerformClick()
                   For Each v In {"txContainerNo=ZLCU7020101", "cbOperator=0105500000733", "txOptBranch=000013", "txPOL=CNZCP", "txOrigin=CNZCP",
                                  "txPOD=THZCP", "txDel=THZCP", "txStowage=0120304", "cbContSizeType=45G1", "cbGUnit=KGM"}
                       c(v.Split("="c)(0)).Text = v.Split("="c)(1)
                   Next
                   TypeAndLeave(c("txGross"), "1500")
               End Sub)
        Assert.Contains("Save Header Success", UI.AllMessages())
        FocusTests.ClickAt(f.cbContMeter, f.cbContMeter.Width - 8, f.cbContMeter.Height \ 2)
        Dim want = UI.RunGet(Function() CType(f.cbContMeter.Items(1), DataRowView)("material_code").ToString())
        Press(f.cbContMeter, &HFF54)
        Press(f.cbContMeter, &HFF0D)
        UI.ClearMessages()
        FocusTests.ClickAt(c("btSave"), 10, 10)
        Assert.Contains("Save Detail Success", UI.AllMessages())
        Assert.Equal(want, Scalar("Select container_material From baplie_bl_edi Where callsign = 'ZLCP02'"))
        UI.Run(Sub() f.Close())
    End Sub

    ' Manifest Schedule: Processing Indicator, whose list is loaded when it drops down, clicked once
    ' (the list opens) and its second item clicked; the schedule is saved with it.
    <Fact>
    Public Sub ScheduleIndicatorListOpensOnTheFirstClick()
        App.Start()
        ShipAgent("ZLCPVA", "ZL PICK VESSEL AGENT", "0105500000744", "000014")
        Callsign("ZLCP03", "ZL PICK SUN", "ZLCPVA")
        Port("THZCP", "ZL PICK PORT")
        App.Exec("Delete From vessel_edi Where callsign = 'ZLCP03'")
        Dim f = App.OpenFromMenu(Of frmVessel)(App.Main.VesselScheduleToolStripMenuItem)
        UI.Run(Sub()
                   f.btnAdd.PerformClick()
                   PickFromList(f.cmbCallsign, "ZLCP03")
                   Raise(f.cmbCallsign, "Leave")
                   f.txVoy.Text = "P703N"
                   TypeAndLeave(f.txPOD, "THZCP")
                   f.dtpArrival.Value = New Date(2031, 9, 3, 8, 0, 0)
               End Sub)
        PickWithMouse(f.cmbProcess, 1)
        Dim want = UI.RunGet(Function() CType(f.cmbProcess.Items(1), DataRowView)("processing_indicator").ToString())
        UI.ClearMessages()
        UI.Run(Sub() f.btnSave.PerformClick())
        Assert.Contains("Update Success", UI.AllMessages())
        Assert.Equal(want, Scalar("Select processing_indicator From vessel_edi Where callsign = 'ZLCP03'"))
        UI.Run(Sub() f.Close())
    End Sub
    ' Login: a click in the company box's text (its list stays closed) and Down show the company; with
    ' the user and password, OK logs in (the pick built the connection string, as on Windows).
    <Fact>
    Public Sub LoginCompanyTakenWithDownInTheClosedBox()
        App.Start()
        Dim saved = modGParam.StrConn, dlg As Select_company = Nothing
        UI.OnDialog("Select_company", Sub(f) dlg = CType(f, Select_company))
        modGParam.StrConn = ""
        Dim shown = Threading.Tasks.Task.Run(Sub() UI.Run(Sub()
                                                              Using d As New Select_company
                                                                  d.ShowDialog()
                                                              End Using
                                                          End Sub))
        While dlg Is Nothing : Threading.Thread.Sleep(200) : End While
        FocusTests.ClickAt(FocusTests.Inner(dlg.cbCompany, "textbox_ctrl"), 40, 8)
        Press(dlg.cbCompany, &HFF54)
        Dim conn = modGParam.StrConn
        modGParam.StrConn = saved
        UI.Run(Sub()
                   dlg.txUser.Text = App.User : dlg.txPassword.Text = App.Password
                   dlg.btOk.PerformClick()
               End Sub)
        shown.Wait()
        Assert.Equal(saved, conn)
        Assert.True(modGParam.sFlaglog)
    End Sub
End Class
