Imports ZenneLin

' Job 9: Manifest Schedule (frmVessel) with its pickers frmSelectVessel, fromPort and PupDupli.
Public Class VesselTests
    Private Const CS As String = "ZLVS01"
    Private Const AGENT As String = "ZLVSAG"
    Private Const POD As String = "THZVA"
    Private ReadOnly arrival As New Date(2031, 3, 14, 9, 30, 0)

    Private Sub Arrange()
        App.Start()
        ShipAgent(AGENT, "ZL VESSEL AGENT", "0105500000101", "000001")
        Callsign(CS, "ZL STAR", AGENT)
        Port(POD, "ZL VESSEL PORT")
        App.Exec("Delete From vessel_edi Where callsign = '" & CS & "'")
    End Sub

    Private Function Open() As frmVessel
        Return App.OpenFromMenu(Of frmVessel)(App.Main.VesselScheduleToolStripMenuItem)
    End Function

    ' What a person enters for a schedule: callsign from the list (vessel and agent follow), voyage,
    ' port, indicator and arrival.
    Private Sub Fill(ByVal f As frmVessel, ByVal voy As String, Optional ByVal cs As String = CS)
        f.btnAdd.PerformClick()
        PickFromList(f.cmbCallsign, cs)
        Raise(f.cmbCallsign, "Leave")
        f.txVoy.Text = voy
        TypeAndLeave(f.txPOD, POD)
        PickFromList(f.cmbProcess, "Import")
        f.dtpArrival.Value = arrival
    End Sub

    <Fact>
    Public Sub ScheduleSavedAndReopenedThroughEdit()
        Arrange()
        Dim f = Open()
        UI.ClearMessages()
        UI.Run(Sub()
                   Fill(f, "V101N")
                   Assert.Equal("ZL STAR", f.txVessel.Text)
                   Assert.Equal("ZL VESSEL AGENT", f.txShipname.Text)
                   f.btnSave.PerformClick()
               End Sub)
        Assert.Contains("Update Success", UI.AllMessages())
        Dim t = App.Query("Select * From vessel_edi Where callsign = '" & CS & "'")
        Assert.Equal(1, t.Rows.Count)
        Assert.Equal("V101N", t.Rows(0)("voyage").ToString())
        Assert.Equal(POD, t.Rows(0)("port_of_discharge").ToString())
        Assert.Equal("23", t.Rows(0)("processing_indicator").ToString())
        Assert.Equal("0105500000101", t.Rows(0)("shipagent_tax_id").ToString())
        Assert.Equal(arrival, CDate(t.Rows(0)("arrival_date")))

        ' Edit: the schedule picked in frmSelectVessel comes back into the form.
        OnSelectVessel(arrival, "V101N", "Import")
        UI.Run(Sub()
                   f.btnEdit.PerformClick()
                   Assert.Equal(CS, f.cmbCallsign.Text)
                   Assert.Equal("V101N", f.txVoy.Text)
                   Assert.Equal(POD, f.txPOD.Text)
                   Assert.Equal("ZL STAR", f.txVessel.Text)
                   Assert.Equal(arrival, f.dtpArrival.Value)
               End Sub)

        ' Its customs report ticked on the schedule: the update copies the voyage into the report's
        ' lines at that port, but not into one customs already accepted (A).
        Const CR As String = "ZLVSCR0000001"
        App.Exec("Delete From cusrep_det_edi Where reference_no = '" & CR & "'")
        App.Exec("Delete From cusrep_edi Where reference_no = '" & CR & "'")
        App.Exec("Update vessel_edi Set c_select = 'Y' Where callsign = '" & CS & "'")
        App.Exec("Insert Into cusrep_edi (reference_no, callsign, processing_indicator, arrival_date) Values ('" & CR & "','" & CS & "','23','" & arrival.ToString("yyyy-MM-dd HH:mm:ss") & "')")
        App.Exec("Insert Into cusrep_det_edi (reference_no, voyage, port_of_discharge, flag_accept) Values ('" & CR & "','V100N','" & POD & "','A'),('" & CR & "','V100N','" & POD & "','N')")

        ' The same vessel's export schedule at that port later the same day.
        VesselRow(900091, CS, "V101S", arrival.Date.AddHours(21), "22", POD, AGENT, "0105500000101", "")

        ' Saving the same schedule again, answered No (update): the voyage changes in place.
        UI.ClearMessages()
        UI.Answer = DialogResult.No
        UI.Run(Sub()
                   f.txVoy.Text = "V101N"
                   f.btnSave.PerformClick()
               End Sub)
        UI.Answer = DialogResult.Yes
        Assert.Contains("Replace or Update", UI.AllMessages())
        Assert.Equal("1", Scalar("Select count(*) From vessel_edi Where callsign = '" & CS & "' and voyage = 'V101N'"))
        ' The export schedule keeps its own voyage, vessel and arrival.
        Dim other = App.Query("Select * From vessel_edi Where seq_no = 900091").Rows(0)
        Assert.Equal({"V101S", CS & " VESSEL"}, {other("voyage").ToString(), other("vessel").ToString()})
        Assert.Equal(arrival.Date.AddHours(21), CDate(other("ad_date")))
        Assert.Equal("V100N", Scalar("Select voyage From cusrep_det_edi Where reference_no = '" & CR & "' and flag_accept = 'A'"))
        Assert.Equal("V101N", Scalar("Select voyage From cusrep_det_edi Where reference_no = '" & CR & "' and flag_accept = 'N'"))
        UI.Run(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub SaveRefusesMissingFieldsAndUnknownCodes()
        Arrange()
        Dim f = Open()
        ' Missing callsign, voyage, port: each refused with its message, nothing written.
        Dim cases As New List(Of Tuple(Of Action, String)) From {
            Tuple.Create(Of Action, String)(Sub() f.cmbCallsign.Text = "", "Callsign"),
            Tuple.Create(Of Action, String)(Sub() f.txVoy.Text = "", "Voy"),
            Tuple.Create(Of Action, String)(Sub() f.txPOD.Text = "", "POD")}
        For Each c In cases
            UI.ClearMessages()
            UI.Run(Sub()
                       Fill(f, "V102N")
                       c.Item1.Invoke()
                       f.btnSave.PerformClick()
                   End Sub)
            Assert.Contains("กรุณาใส่ค่า " & c.Item2, UI.AllMessages())
        Next
        Assert.Equal("0", Scalar("Select count(*) From vessel_edi Where callsign = '" & CS & "'"))

        ' A port not in the port master is refused when the field is left.
        UI.ClearMessages()
        UI.Run(Sub()
                   TypeAndLeave(f.txPOD, "XXZZZ")
                   f.txPOD.Text = POD
               End Sub)
        Assert.Contains("ไม่พบ Port นี้ในฐานข้อมูล", UI.AllMessages())

        ' A callsign typed, not picked from the list, brings no ship agent: refused for its tax id.
        UI.ClearMessages()
        UI.Run(Sub()
                   f.btnAdd.PerformClick()
                   TypeAndLeave(f.cmbCallsign, "ZLVS02")
                   f.txVoy.Text = "V103N"
                   f.txPOD.Text = POD
                   PickFromList(f.cmbProcess, "Import")
                   f.btnSave.PerformClick()
               End Sub)
        Assert.Contains("Callsign ไม่มี Shipagent Tax ID", UI.AllMessages())
        Assert.Equal("0", Scalar("Select count(*) From vessel_edi Where callsign = 'ZLVS02'"))

        ' "F3" beside the port opens the port picker; the picked code comes back into the field.
        OnPickPort(POD)
        UI.Run(Sub()
                   f.txPOD.Text = ""
                   f.btnF3.PerformClick()
               End Sub)
        Assert.Equal(POD, UI.RunGet(Function() f.txPOD.Text))
        UI.Run(Sub() f.Close())
    End Sub

    ' PupDupli, the picker of an existing reference, for vessel schedules (VSED): the port box shows the
    ' port of the reference listed first, then of the one picked.
    <Fact>
    Public Sub DuplicatePickerShowsThePortOfThePickedSchedule()
        Arrange()
        App.Exec("Delete From cusrep_edi Where callsign = '" & CS & "'")
        App.Exec("Insert Into cusrep_edi (reference_no, callsign, processing_indicator, port_of_discharge) Values ('ZLVSDP0000001','" & CS & "','23','" & POD & "'),('ZLVSDP0000002','" & CS & "','23','THZVB')")
        modGParam.sDocPass = "VSED"
        modGParam.sProcessing = "23"
        modGParam.sStrPass = "Select reference_no From cusrep_edi Where callsign = '" & CS & "' order by reference_no"
        UI.Run(Sub()
                   Dim p As New PupDupli()
                   p.Show()
                   Assert.Equal({"ZLVSDP0000001", POD}, {p.cbRef.Text, p.txPOD.Text})
                   PickFromList(p.cbRef, "ZLVSDP0000002")
                   Assert.Equal("THZVB", p.txPOD.Text)
                   p.btCancel.PerformClick()
               End Sub)
    End Sub
End Class
