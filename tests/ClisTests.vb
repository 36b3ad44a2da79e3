Imports ZenneLin

' Job 13: Container List CLIS, import (frmCLIS, processing 23) and export (frmCLIS_ex, 22), with its
' racks, outputs, and frmChg1 (containers chosen from an import container list).
Public Class ClisTests
    Inherits ManifestSteps

    ''' <summary>
    ''' Agent code for every callsign set up here. AGENT_TAX is the value EnterContainer types into
    ''' the operator combo, and the first test reads it back from shipagent_tax_id.
    ''' </summary>
    Private Const AGENT As String = "ZLCLAG"
    Private Const AGENT_TAX As String = "0105500000404"

    ' The masters a Container List refers to and the vessel schedule it starts from.
    Private Sub Arrange(ByVal cs As String, ByVal seq As Integer, ByVal voy As String, ByVal arrival As Date, ByVal proc As String)
        ' Runs before any master row is written or form is opened, and every test calls Arrange
        ' before its first form.
        App.Start()
        ShipAgent(AGENT, "ZL CLIS AGENT", AGENT_TAX, "000004")
        Callsign(cs, "ZL CLIS STAR", AGENT)
        Port("THZMA", "ZL MMAN BANGKOK")
        Port("CNZMB", "ZL MMAN SHANGHAI")
        Shed("ZMS1", "ZL MMAN SHED")
        ' The status row is inserted only when it is absent, so repeated runs don't insert it
        ' twice. EnterContainer picks it by the value "91", and the first test expects "Z" stored
        ' in the container's status column.
        If Scalar("Select count(*) From container_status Where STATUS = 'Z'") = "0" Then
            Assert.True(App.Exec("Insert Into container_status (STATUS, STATUS_DESC, seq_no) Values ('Z','ZL FULL LOAD','91')"))
        End If
        ' Removes this callsign's earlier headers so the run starts with none. Two tests both use
        ' callsign ZLCL09, so whichever of them runs later also clears the headers the other one
        ' saved.
        App.Exec("Delete From baplie_edi Where callsign = '" & cs & "'")
        ' Emptied before the header is saved, so a reference number from an earlier test does not
        ' stay in this shared field.
        sReferenceNo = ""
        ' Sets the location that FlatFile("baplie_xml_file") later resolves. Export writes its
        ' lines there and ReadFlat reads them back.
        FlatFolder("baplie_xml_file", "Txt/BAPLIE95.TXT")
        ' The receive control number is "RCV" plus the voyage, so C301S gives RCVC301S, which the
        ' first test finds in received_ctrn_no. proc becomes the schedule's processing indicator.
        VesselRow(seq, cs, voy, arrival, proc, AGENT, AGENT_TAX, "RCV" & voy)
    End Sub

    ' Select Vessel and Save Header, as a person starts a Container List; returns its reference.
    Private Function SaveHeader(ByVal f As Form, ByVal arrival As Date, ByVal voy As String) As String
        ' The vessel picker's answer is registered before btVessel is clicked, so it is ready when
        ' the picker opens; it chooses the schedule by arrival and voyage.
        OnSelectVessel(arrival, voy)
        ' Cleared so the Contains check below sees only this header save's messages.
        UI.ClearMessages()
        UI.Run(Sub()
                   Click(f, "btVessel")
                   ' Confirms the picker filled the voyage before Save Header runs; a wrong
                   ' schedule fails here and not at the database check.
                   Assert.Equal(voy, Ctl(f, "txVoy").Text)
                   Click(f, "btHSave")
               End Sub)
        Assert.Contains("Save Header Success", UI.AllMessages())
        Dim refNo = UI.RunGet(Function() Ctl(f, "txRefNo").Text)
        ' Every header saved in these tests gets a reference starting with "AAAA", and callers use
        ' the returned value in all later queries.
        Assert.StartsWith("AAAA", refNo)
        Return refNo
    End Function

    ' One container as a person enters it: Add, operator, ports, shed, stowage, size type, status,
    ' weight, a seal when given, then its racks in Rack Detail (number, weight, description, Add each); Save.
    Private Sub EnterContainer(ByVal f As Form, ByVal cont As String, ByVal racks As String()(), Optional ByVal seal As String = "")
        ' Cleared here so the success check at the end belongs to this container's Save and not to
        ' an earlier one.
        UI.ClearMessages()
        ' All entry steps run inside one UI.Run call, in the order a person takes them, with Save
        ' last.
        UI.Run(Sub()
                   Click(f, "btAdd")
                   Ctl(f, "txContainerNo").Text = cont
                   Ctl(f, "cbOperator").Text = AGENT_TAX
                   Ctl(f, "txOptBranch").Text = "000004"
                   Ctl(f, "txPOL").Text = "CNZMB"
                   Ctl(f, "txOrigin").Text = "CNZMB"
                   Ctl(f, "txPOD").Text = "THZMA"
                   Ctl(f, "txDel").Text = "THZMA"
                   Ctl(f, "cbShed").Text = "ZMS1"
                   Ctl(f, "txStowage").Text = "0120304"
                   Ctl(f, "cbContSizeType").Text = "45G1"
                   ' Chosen by value, not by its shown text: "91" is the seq_no that Arrange gives
                   ' status Z.
                   PickValue(Cbo(f, "cbContStatus"), "91")
                   ' TypeAndLeave leaves the field, so its leave check runs, whereas the plain
                   ' Text assignments above skip it. 12345.67 later appears as 12345670000 in the
                   ' flat file and as 12345.670000 in the XML.
                   TypeAndLeave(Ctl(f, "txGross"), "12345.67")
                   Ctl(f, "cbGUnit").Text = "KGM"
                   Ctl(f, "txCommodity").Text = "CANNED TUNA"
                   ' With no seal given, the field stays as Add left it.
                   If seal <> "" Then Ctl(f, "txEseal").Text = seal
                   ' Rack Detail is opened before any rack field is filled, and it stays open for
                   ' the whole loop.
                   Click(f, "btRackDetail")
                   ' Each entry of racks is a string array. Three values (number, weight,
                   ' description) add a line. One value deletes the line whose column 3 holds that
                   ' number: R1, R2, R3 then {"R2"} leaves R1 and R3.
                   For Each r In racks
                       If r.Length = 1 Then
                           ' A rack number alone: that line is picked and deleted.
                           SelectRow(Lv(f, "lsSubDet"), 3, r(0))
                           Click(f, "btnDelSub")
                           Continue For
                       End If
                       Ctl(f, "txRackNo").Text = r(0)
                       Ctl(f, "txtContWt").Text = r(1)
                       Ctl(f, "txRackDesc").Text = r(2)
                       Click(f, "btnAddSub")
                   Next
                   ' Save stores the container together with the rack lines lsSubDet holds at that
                   ' moment, deletions included.
                   Click(f, "btSave")
               End Sub)
        ' Only the success message is checked here; callers check the stored rows.
        Assert.Contains("Save Detail Success", UI.AllMessages())
    End Sub

    ''' <summary>
    ''' Weights 12.5 and 800 are chosen so the exports can be traced. The flat file shows them as "
    ''' 12500N" and "     800000Y", and the XML shows 12.500 and 800.000.
    ''' </summary>
    Private Shared ReadOnly TwoRacks As String()() = {New String() {"R1", "12.5", "FLAT RACK ONE"}, New String() {"R2", "800", "FLAT RACK TWO"}}

    <Fact>
    Public Sub ImportClisSavedWithRacksAndReopenedFromMainscreen()
        Dim arrival As New Date(2031, 6, 3, 6, 0, 0)
        ' Processing indicator "23" makes this an import vessel for frmCLIS.
        Arrange("ZLCL01", 900301, "C301S", arrival, "23")
        Dim f = App.OpenFromMenu(Of frmCLIS)(App.Main.ContainerListToolStripMenuItem1)
        Dim refNo = SaveHeader(f, arrival, "C301S")
        Dim h = App.Query("Select * From baplie_edi Where reference_no = '" & refNo & "'")
        Assert.Equal(1, h.Rows.Count)
        ' The header takes its control number from the vessel schedule row that Arrange wrote.
        Assert.Equal("RCVC301S", h.Rows(0)("received_ctrn_no").ToString())
        Assert.Equal(AGENT_TAX, h.Rows(0)("shipagent_tax_id").ToString())
        ' Saving the header also sets baplie_tran to "Y" on the chosen vessel_edi row.
        Assert.Equal("Y", Scalar("Select baplie_tran From vessel_edi Where seq_no = 900301"))

        ' The seal contains an apostrophe, and the check below expects it stored exactly as typed.
        EnterContainer(f, "ZLCU3010101", TwoRacks, "O'SEAL 301")
        Dim c = App.Query("Select * From baplie_bl_edi Where reference_no = '" & refNo & "'")
        Assert.Equal(1, c.Rows.Count)
        Assert.Equal("ZLCU3010101", c.Rows(0)("container_no").ToString())
        Assert.Equal("O'SEAL 301", c.Rows(0)("seal_no").ToString())
        Assert.Equal("Z", c.Rows(0)("status").ToString())
        Assert.Equal("45G1", c.Rows(0)("container_sizetype").ToString())
        ' gwt is compared as a decimal, so the stored number must equal the typed 12345.67 and not
        ' merely look like it.
        Assert.Equal(12345.67D, CDec(c.Rows(0)("gwt")))
        ' Ordered by seq_no, so row 0 is R1 (12.5) and row 1 is R2, in the order they were added.
        Dim r = App.Query("Select * From baplie_rack_det Where reference_no = '" & refNo & "' order by seq_no")
        Assert.Equal(2, r.Rows.Count)
        Assert.Equal(12.5D, CDec(r.Rows(0)("container_wt")))
        Assert.Equal("FLAT RACK TWO", r.Rows(1)("rack_description").ToString())

        ' Reopened as a person does: Main Screen, Manifest-Import, CLIS, Search, double-click.
        ReopenFromMainscreen("CLIS", "ZLCL01", arrival, refNo, True)
        ' The reopened form is found among the main screen's children; a Nothing here means the
        ' double-click opened no frmCLIS.
        Dim g = Child(Of frmCLIS)()
        Assert.NotNull(g)
        UI.Run(Sub()
                   Assert.Equal(refNo, Ctl(g, "txRefNo").Text)
                   ' Clicking the container row loads its fields and its rack lines back from the
                   ' database into the form.
                   ClickRow(Lv(g, "lsCLIS"), 1, "ZLCU3010101")
                   Assert.Equal("CNZMB", Ctl(g, "txOrigin").Text)
                   Assert.Equal("0120304", Ctl(g, "txStowage").Text)
                   Assert.Equal(2, Lv(g, "lsSubDet").Items.Count)
                   ' Column 4 of lsSubDet shows the rack weight with three decimals, so 12.5 reads
                   ' "12.500".
                   Assert.Equal("12.500", Lv(g, "lsSubDet").Items(0).SubItems(4).Text)
                   g.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub ImportClisFlatFileWithRacksXmlEdiAndPat()
        Dim arrival As New Date(2031, 6, 4, 6, 0, 0)
        Arrange("ZLCL02", 900302, "C302S", arrival, "23")
        Dim f = App.OpenFromMenu(Of frmCLIS)(App.Main.ContainerListToolStripMenuItem1)
        Dim refNo = SaveHeader(f, arrival, "C302S")
        EnterContainer(f, "ZLCU3020101", TwoRacks)

        ' Export: header, the container, then one line per rack (6 + 256 + weight 8 + 3 + last flag).
        Dim flat = FlatFile("baplie_xml_file")
        UI.ClearMessages()
        UI.Run(Sub()
                   ' Only ticked rows are exported, and the count in the message below is the
                   ' number of ticked containers.
                   Tick(Lv(f, "lsCLIS"), 1, "ZLCU3020101")
                   Click(f, "btExport")
               End Sub)
        Assert.Contains("Export File Complete : 1  Container(s)", UI.AllMessages())
        Dim lines = ReadFlat(flat)
        ' Four lines: the header, one container, and one line for each of the two racks.
        Assert.Equal(4, lines.Length)
        Assert.Equal(142, lines(0).Length)
        ' The header line starts with the reference padded to 13 characters.
        Assert.Equal(refNo, lines(0).Substring(0, 13).Trim())
        Assert.Equal(775, lines(1).Length)
        Assert.Equal("ZLCU3020101", lines(1).Substring(0, 17).Trim())
        ' A 19-character weight field: 12345.67 with six implied decimals is 12345670000,
        ' right-aligned in 16 characters, followed by the unit KGM.
        Assert.Equal("     12345670000KGM", lines(1).Substring(243, 19))
        Assert.Equal(274, lines(2).Length)
        Assert.Equal("R1", lines(2).Substring(0, 6).Trim())
        ' 274 = 6 + 256 + 8 + 3 + 1. For R1, 12.5 splits into "      12" (8 wide) and "500" (3
        ' decimals), and the flag is N because another rack follows.
        Assert.Equal("      12500N", lines(2).Substring(262, 12))
        Assert.Equal(274, lines(3).Length)
        ' R2 gives "     800" and "000", with flag Y because it is the last rack line.
        Assert.Equal("     800000Y", lines(3).Substring(262, 12))

        ' Export XML: ebxml_CLIS_<reference>_..._TCD.xml with the container and both racks.
        UI.ClearMessages()
        ' Earlier XML files for this reference are removed, so the count of one below belongs to
        ' this click.
        ClearXml("CLIS", refNo)
        UI.Run(Sub() Click(f, "btXML"))
        Assert.Contains("Export XML File To", UI.AllMessages())
        Dim xml = XmlFiles("CLIS", refNo)
        Assert.Equal(1, xml.Length)
        Dim doc = IO.File.ReadAllText(xml(0))
        Assert.Contains("<Weight>12345.670000</Weight>", doc)
        Assert.Contains("<RackIndicator>12.500</RackIndicator>", doc)
        Assert.Contains("<RackIndicator>800.000</RackIndicator>", doc)
        ' After the XML export, no file remains at the flat file path that Export wrote.
        Assert.False(IO.File.Exists(flat))

        ' Export EDI and Export PAT: BAPLIE.txt with the container's weight.
        For Each button In New String() {"btExpEDI", "btExpPAT"}
            ' Both buttons write the same BAPLIE.txt, so it is deleted before each click; its
            ' existence afterwards shows that this button wrote it.
            Dim edi = EdiFile("BAPLIE.txt")
            If IO.File.Exists(edi) Then IO.File.Delete(edi)
            UI.ClearMessages()
            UI.Run(Sub() Click(f, button))
            Assert.True(IO.File.Exists(edi), button & " wrote no BAPLIE.txt: " & UI.AllMessages())
            ' Only the container number is looked for in the file's lines.
            Assert.Contains(ReadFlat(edi), Function(l) l.Contains("ZLCU3020101"))
        Next
        UI.Run(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub ImportClisContainerEditedCopiedDeletedPrintedAndPickers()
        Dim arrival As New Date(2031, 6, 5, 6, 0, 0)
        Arrange("ZLCL03", 900303, "C303S", arrival, "23")
        ' A second schedule row carrying control number RCVCUSREP303, which the "...." picker
        ' below returns through OnSelectData.
        CusrepRow("ZLCR0000303", "ZLCL03", "C303S", arrival, "23", "RCVCUSREP303")
        Dim f = App.OpenFromMenu(Of frmCLIS)(App.Main.ContainerListToolStripMenuItem1)
        Dim refNo = SaveHeader(f, arrival, "C303S")
        EnterContainer(f, "ZLCU3030101", TwoRacks)

        ' Edit: the container picked, its remark and seal (with an apostrophe) changed, Save; both
        ' racks are kept.
        UI.ClearMessages()
        ' The saved container is picked, so the changes below update its row instead of adding a
        ' new one.
        UI.Run(Sub()
                   ClickRow(Lv(f, "lsCLIS"), 1, "ZLCU3030101")
                   Ctl(f, "txRemark").Text = "KEEP DRY"
                   Ctl(f, "txEseal").Text = "O'SEAL 303"
                   Click(f, "btSave")
               End Sub)
        Assert.Contains("Save Detail Success", UI.AllMessages())
        Assert.Equal("KEEP DRY", Scalar("Select freetext_remark From baplie_bl_edi Where reference_no = '" & refNo & "'"))
        Assert.Equal("O'SEAL 303", Scalar("Select seal_no From baplie_bl_edi Where reference_no = '" & refNo & "'"))
        ' Still two rack rows after the edit: racks are neither dropped nor stored twice when the
        ' container is saved again.
        Assert.Equal("2", Scalar("Select count(*) From baplie_rack_det Where reference_no = '" & refNo & "'"))

        ' "...." beside Receive Control No.: a vessel schedule picked, its control number taken; and
        ' the F3 buttons beside the six port fields open the port list.
        OnSelectData("ZLCR0000303", arrival)
        For Each code In New String() {"THZMA", "CNZMB", "THZMA", "CNZMB", "THZMA", "CNZMB"}
            OnPickPort(code)
        Next
        UI.Run(Sub()
                   Click(f, "btSRcn")
                   Assert.Equal("RCVCUSREP303", Ctl(f, "txRCNNo").Text)
                   ' Add comes after btSRcn and before the port buttons, so the picked ports fill
                   ' a new entry and not the saved container.
                   Click(f, "btAdd")
                   For Each b In New String() {"Button7", "Button8", "Button9", "Button1", "Button4", "Button2"}
                       Click(f, b)
                   Next
                   Assert.Equal("THZMA", Ctl(f, "txPOD").Text)
                   Assert.Equal("CNZMB", Ctl(f, "txPOL").Text)
                   Assert.Equal("THZMA", Ctl(f, "txDel").Text)
                   Assert.Equal("CNZMB", Ctl(f, "txOrigin").Text)
                   Assert.Equal("THZMA", Ctl(f, "txTransit").Text)
                   Assert.Equal("CNZMB", Ctl(f, "txFinal").Text)
               End Sub)

        ' Copy Ref.: a new reference with the header, the container and its racks.
        UI.ClearMessages()
        UI.Run(Sub() Click(f, "btCopyRef"))
        ' The message names the source reference, while txRefNo switches to the new one, so the
        ' Delete below works on the copy.
        Assert.Contains("Copy Reference : " & refNo, UI.AllMessages())
        Dim copyRef = UI.RunGet(Function() Ctl(f, "txRefNo").Text)
        Assert.NotEqual(refNo, copyRef)
        Assert.Equal("ZLCU3030101", Scalar("Select container_no From baplie_bl_edi Where reference_no = '" & copyRef & "'"))
        ' The copy has its own two rack rows under the new reference.
        Assert.Equal("2", Scalar("Select count(*) From baplie_rack_det Where reference_no = '" & copyRef & "'"))

        ' Delete: the copy's container picked, Yes; it is gone, the original stays.
        UI.ClearMessages()
        UI.Run(Sub()
                   ClickRow(Lv(f, "lsCLIS"), 1, "ZLCU3030101")
                   Click(f, "btDel")
               End Sub)
        Assert.Contains("Delete Success", UI.AllMessages())
        ' Delete removes the container only under the reference shown, which is the copy; the
        ' original's row count stays 1.
        Assert.Equal("0", Scalar("Select count(*) From baplie_bl_edi Where reference_no = '" & copyRef & "'"))
        Assert.Equal("1", Scalar("Select count(*) From baplie_bl_edi Where reference_no = '" & refNo & "'"))

        ' Print and Print Inward: the container list report form opens.
        UI.Run(Sub() Click(f, "btPrint"))
        ' The report form is looked up by name after Print, and both forms are closed afterwards
        ' so they do not stay open.
        Dim rpt = OpenForm("Frm_ReportCLIS")
        Assert.NotNull(rpt)
        UI.Run(Sub()
                   rpt.Close()
                   f.Close()
               End Sub)
    End Sub

    ' What Save refuses: no container number, a UN number without IMO class and the reverse, no
    ' header, a duplicate container; what leaving a field refuses: a port, shed or weight unit not in
    ' its master, a blank stowage position on an import, a size type shorter than 4.
    <Fact>
    Public Sub ClisSaveRefusesMissingAndUnknownValues()
        Dim arrival As New Date(2031, 6, 6, 6, 0, 0)
        Arrange("ZLCL04", 900304, "C304S", arrival, "23")
        Dim f = App.OpenFromMenu(Of frmCLIS)(App.Main.ContainerListToolStripMenuItem1)
        UI.ClearMessages()
        UI.Run(Sub()
                   ' The four Saves are tried before any header exists. Each fixes the previous
                   ' refusal and meets the next check, so each Save adds exactly one message.
                   Click(f, "btAdd")
                   Click(f, "btSave")
                   Ctl(f, "txContainerNo").Text = "ZLCU3040101"
                   Ctl(f, "cbUNNo").Text = "1203"
                   Click(f, "btSave")
                   Ctl(f, "cbUNNo").Text = ""
                   Ctl(f, "cbIMOClass").Text = "3"
                   Click(f, "btSave")
                   Ctl(f, "cbIMOClass").Text = ""
                   Click(f, "btSave")
               End Sub)
        ' The exact array means no other message appeared. The last Save passes the field checks
        ' and stops only because no header has been saved yet.
        Assert.Equal({"กรุณาใส่ค่า Container No. ก่อน Save ", "มีค่า UN No. ต้องป้อนค่า IMO Class ก่อน Save ",
                      "มีค่า IMO Class ต้องป้อนค่า UN No. ก่อน Save ", "กรุณาบันทึก Hearder ก่อนทำการบันทึกข้อมูล Container List Detail"}, UI.Messages.ToArray())

        Dim refNo = SaveHeader(f, arrival, "C304S")
        ' A single container with one rack, stored under the new header, so the next Add can
        ' repeat its number.
        EnterContainer(f, "ZLCU3040101", {New String() {"R1", "10", "RACK"}})
        UI.ClearMessages()
        UI.Run(Sub()
                   Click(f, "btAdd")
                   Ctl(f, "txContainerNo").Text = "ZLCU3040101"
                   ' Same container number under the same reference: Save refuses it, which gives
                   ' m(0).
                   Click(f, "btSave")
                   ' Each refused field keeps the focus, so it is put right before the next is tried.
                   TypeAndLeave(Ctl(f, "txPOD"), "ZZZZZ")
                   Ctl(f, "txPOD").Text = "THZMA"
                   TypeAndLeave(Ctl(f, "cbShed"), "ZZZ9")
                   Ctl(f, "cbShed").Text = "ZMS1"
                   TypeAndLeave(Ctl(f, "cbGUnit"), "XYZ")
                   Ctl(f, "cbGUnit").Text = "KGM"
                   TypeAndLeave(Ctl(f, "txStowage"), "")
                   Ctl(f, "txStowage").Text = "0120304"
                   TypeAndLeave(Ctl(f, "cbContSizeType"), "45")
                   Ctl(f, "cbContSizeType").Text = "45G1"
                   ' An ISO type not in its list is left as typed, with no error.
                   TypeAndLeave(Ctl(f, "cbISOType"), "Z9")
                   ' Unlike the fields above, an unlisted ISO type gives no message, so m holds
                   ' exactly six entries.
                   Assert.Equal("Z9", Ctl(f, "cbISOType").Text)
               End Sub)
        ' Messages come in the order the checks ran: m(0) from Save, then m(1) to m(5) from the
        ' five leave checks in order.
        Dim m = UI.Messages.ToArray()
        Assert.Equal("Container No : ZLCU3040101 Duplicate In Data Please Check !!!!", m(0))
        Assert.Equal("ไม่พบ Port นี้ในฐานข้อมูลกรุณาป้อนใหม่", m(1))
        Assert.Equal("ไม่พบ Shed No นี้ในฐานข้อมูลกรุณาป้อนใหม่", m(2))
        Assert.Equal("ไม่พบ Weight Unit นี้ในระบบกรุณาป้อนใหม่", m(3))
        Assert.Equal("ข้อมูลขาเข้า ต้องป้อน Stowage Position ด้วย", m(4))
        Assert.Equal("COntainer Size Type ต้องมีขนาดเท่ากับ 4 ตัวอักษร", m(5))
        ' Still one row: the refused duplicate was not stored.
        Assert.Equal("1", Scalar("Select count(*) From baplie_bl_edi Where reference_no = '" & refNo & "'"))
        UI.Run(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub ExportClisWithContainersChosenFromImportAndExported()
        ' An accepted import Container List whose container goes on to the export vessel.
        Dim arrivalIm As New Date(2031, 6, 10, 6, 0, 0)
        ' The export arrival comes after the import arrival, for a different vessel and voyage.
        Dim arrival As New Date(2031, 6, 12, 18, 0, 0)
        Arrange("ZLCL05", 900305, "C305S", arrivalIm, "23")
        Callsign("ZLCL06", "ZL CLIS SECOND", AGENT)
        ' Arrange clears only its own callsign, so this second callsign's old headers are cleared
        ' here.
        App.Exec("Delete From baplie_edi Where callsign = 'ZLCL06'")
        ' Processing "22" makes this schedule the export vessel for frmCLIS_ex.
        VesselRow(900306, "ZLCL06", "C306N", arrival, "22", AGENT, AGENT_TAX, "RCVC306N")
        Dim f = App.OpenFromMenu(Of frmCLIS)(App.Main.ContainerListToolStripMenuItem1)
        Dim importRef = SaveHeader(f, arrivalIm, "C305S")
        EnterContainer(f, "ZLCU3050101", TwoRacks)
        ' Marks the saved import container as going on to ZLCL06 / C306N, with the action and
        ' label values this test needs for the chooser to list it.
        App.Exec("Update baplie_bl_edi Set second_vessel_callsign = 'ZLCL06', second_voyage_no = 'C306N', container_action = '6', label_status = 'A' Where reference_no = '" & importRef & "'")

        Dim x = App.OpenFromMenu(Of frmCLIS_ex)(App.Main.ContainerListToolStripMenuItem2)
        Dim refNo = SaveHeader(x, arrival, "C306N")
        ' A header saved on the export form stores processing indicator "22".
        Assert.Equal("22", Scalar("Select processing_indicator From baplie_edi Where reference_no = '" & refNo & "'"))

        ' Choose Manifest - Import: the import listed for this vessel, picked, its container ticked,
        ' Import.
        UI.OnDialog("frmChg1", Sub(d)
                                   ' Runs when btAuto opens frmChg1. The voyage is already filled,
                                   ' and both dates are set to the import arrival so List finds
                                   ' the import reference; its row is picked by reference in
                                   ' column 1.
                                   Assert.Equal("C306N", Ctl(d, "txVoy").Text)
                                   CType(Ctl(d, "dtpArrival"), DateTimePicker).Value = arrivalIm.Date
                                   CType(Ctl(d, "dtpTo"), DateTimePicker).Value = arrivalIm.Date
                                   Click(d, "btList")
                                   ClickRow(Lv(d, "lsSelect"), 1, importRef)
                                   Click(d, "btSelect")
                                   Click(d, "Button1")
                               End Sub)
        UI.Run(Sub()
                   Click(x, "btAuto")
                   ' Exactly one row after the import: the one container of the picked import
                   ' list.
                   Assert.Equal(1, Lv(x, "lsCLIS").Items.Count)
               End Sub)
        Dim c = App.Query("Select * From baplie_bl_edi Where reference_no = '" & refNo & "'")
        Assert.Equal(1, c.Rows.Count)
        Assert.Equal("ZLCU3050101", c.Rows(0)("container_no").ToString())
        ' The import's port of discharge, THZMA, becomes the export container's port of loading.
        Assert.Equal("THZMA", c.Rows(0)("pol").ToString())
        ' Both racks of the import container are copied under the export reference.
        Assert.Equal("2", Scalar("Select count(*) From baplie_rack_det Where reference_no = '" & refNo & "'"))

        ' The chosen container completed (its port of discharge) and saved, then exported and converted.
        UI.ClearMessages()
        UI.Run(Sub()
                   ClickRow(Lv(x, "lsCLIS"), 1, "ZLCU3050101")
                   ' The port of discharge is set to CNZMB before Save, so the exported line
                   ' carries it.
                   Ctl(x, "txPOD").Text = "CNZMB"
                   Click(x, "btSave")
                   Tick(Lv(x, "lsCLIS"), 1, "ZLCU3050101")
                   Click(x, "btExport")
               End Sub)
        Assert.Contains("Save Detail Success", UI.AllMessages())
        Assert.Contains("Export File Complete : 1  Container(s)", UI.AllMessages())
        Dim lines = ReadFlat(FlatFile("baplie_xml_file"))
        Assert.Equal(4, lines.Length)
        Assert.Equal(775, lines(1).Length)
        ' Three five-character ports from offset 40: THZMA (the carried-over POL) followed by
        ' CNZMB twice.
        Assert.Equal("THZMACNZMBCNZMB", lines(1).Substring(40, 15))
        ' The racks copied from the import export in the same format, so R1 still gives "
        ' 12500N".
        Assert.Equal("      12500N", lines(2).Substring(262, 12))
        UI.ClearMessages()
        ClearXml("CLIS", refNo)
        UI.Run(Sub() Click(x, "btXML"))
        ' ClearXml runs first, so the single file found belongs to this click.
        Assert.Equal(1, XmlFiles("CLIS", refNo).Length)

        ' The F3 buttons beside the six port fields, and "...." beside Receive Control No.
        CusrepRow("ZLCR0000306", "ZLCL06", "C306N", arrival, "22", "RCVCUSREP306")
        For Each pc In New String() {"THZMA", "CNZMB", "THZMA", "CNZMB", "THZMA", "CNZMB"}
            OnPickPort(pc)
        Next
        OnSelectData("ZLCR0000306", arrival)
        UI.Run(Sub()
                   ' Add first, so the six picked ports and the control number fill a new entry,
                   ' not the saved container.
                   Click(x, "btAdd")
                   For Each b In New String() {"Button7", "Button8", "Button9", "Button1", "Button4", "Button2"}
                       Click(x, b)
                   Next
                   Assert.Equal("THZMA", Ctl(x, "txPOD").Text)
                   Assert.Equal("CNZMB", Ctl(x, "txPOL").Text)
                   Assert.Equal("THZMA", Ctl(x, "txDel").Text)
                   Assert.Equal("CNZMB", Ctl(x, "txOrigin").Text)
                   Assert.Equal("THZMA", Ctl(x, "txTransit").Text)
                   Assert.Equal("CNZMB", Ctl(x, "txFinal").Text)
                   Click(x, "btSRcn")
                   Assert.Equal("RCVCUSREP306", Ctl(x, "txRCNNo").Text)
               End Sub)

        ' Reopened from Main Screen, Manifest-Export.
        ReopenFromMainscreen("CLIS", "ZLCL06", arrival, refNo, False)
        ' Passing False to the reopen helper took the Manifest-Export path, so the child form
        ' looked for is frmCLIS_ex.
        Dim g = Child(Of frmCLIS_ex)()
        Assert.NotNull(g)
        UI.Run(Sub()
                   Assert.Equal(refNo, Ctl(g, "txRefNo").Text)
                   ' Column 1 of the first list row holds the container number loaded for the
                   ' reopened reference.
                   Assert.Equal("ZLCU3050101", Lv(g, "lsCLIS").Items(0).SubItems(1).Text)
                   g.Close()
               End Sub)
    End Sub
    ' Add starts the next container with an empty rack list, on the import and the export form, so Save
    ' stores no racks of the container before under it (issue 19, item 6).
    <Fact>
    Public Sub AddStartsTheNextContainerWithoutTheRacksBefore()
        Dim arrival As New Date(2031, 6, 14, 6, 0, 0)
        Arrange("ZLCL07", 900307, "C307S", arrival, "23")
        Dim f = App.OpenFromMenu(Of frmCLIS)(App.Main.ContainerListToolStripMenuItem1)
        Dim refNo = SaveHeader(f, arrival, "C307S")
        EnterContainer(f, "ZLCU3070101", TwoRacks)
        ' An empty rack array saves the second container without opening any rack line.
        EnterContainer(f, "ZLCU3070102", New String()() {})
        ' Two rows in total under the reference, both belonging to the first container.
        Assert.Equal("2", Scalar("Select count(*) From baplie_rack_det Where reference_no = '" & refNo & "'"))
        Assert.Equal("0", Scalar("Select count(*) From baplie_rack_det Where reference_no = '" & refNo & "' and container_no = 'ZLCU3070102'"))
        UI.Run(Sub() f.Close())

        Dim arrivalEx As New Date(2031, 6, 16, 18, 0, 0)
        ' A separate export callsign and schedule, so the export form's counts share no rows with
        ' the import half.
        Arrange("ZLCL08", 900308, "C308N", arrivalEx, "22")
        Dim x = App.OpenFromMenu(Of frmCLIS_ex)(App.Main.ContainerListToolStripMenuItem2)
        Dim refEx = SaveHeader(x, arrivalEx, "C308N")
        EnterContainer(x, "ZLCU3080101", TwoRacks)
        EnterContainer(x, "ZLCU3080102", New String()() {})
        Assert.Equal("2", Scalar("Select count(*) From baplie_rack_det Where reference_no = '" & refEx & "'"))
        Assert.Equal("0", Scalar("Select count(*) From baplie_rack_det Where reference_no = '" & refEx & "' and container_no = 'ZLCU3080102'"))

        ' A middle rack line deleted before another is added: each keeps a sequence of its own (issue 35).
        EnterContainer(x, "ZLCU3080103", {New String() {"R1", "1", "A"}, New String() {"R2", "2", "B"}, New String() {"R3", "3", "C"}, New String() {"R2"}, New String() {"R4", "4", "D"}})
        ' R1, R2 and R3 are added, R2 is deleted, then R4 is added. The three lines left (R1, R3,
        ' R4) must have three different seq_no values, and a repeated sequence would give 2.
        Assert.Equal("3", Scalar("Select count(distinct seq_no) From baplie_rack_det Where reference_no = '" & refEx & "' and container_no = 'ZLCU3080103'"))
        UI.Run(Sub() x.Close())
    End Sub

    ' A container renamed and saved keeps its racks under the new number only, none under the old one,
    ' on the import and the export form (issue 47, find 53).
    <Fact>
    Public Sub RenamedContainerKeepsItsRacksUnderTheNewNumberOnly()
        Dim arrival As New Date(2031, 6, 15, 6, 0, 0)
        Arrange("ZLCL13", 900313, "C313S", arrival, "23")
        RenameKeepsTheRacks(App.OpenFromMenu(Of frmCLIS)(App.Main.ContainerListToolStripMenuItem1), arrival, "C313S", "ZLCU31301")
        Dim arrivalEx As New Date(2031, 6, 17, 18, 0, 0)
        Arrange("ZLCL14", 900314, "C314N", arrivalEx, "22")
        RenameKeepsTheRacks(App.OpenFromMenu(Of frmCLIS_ex)(App.Main.ContainerListToolStripMenuItem2), arrivalEx, "C314N", "ZLCU31401")
    End Sub

    Private Sub RenameKeepsTheRacks(ByVal x As Form, ByVal arrival As Date, ByVal voy As String, ByVal cont As String)
        ' The helper serves both forms, so it uses only controls that frmCLIS and frmCLIS_ex
        ' share.
        Dim refNo = SaveHeader(x, arrival, voy)
        EnterContainer(x, cont & "01", TwoRacks)
        UI.ClearMessages()
        UI.Run(Sub()
                   ClickRow(Lv(x, "lsCLIS"), 1, cont & "01")
                   ' The number is changed on the picked saved container, so Save updates that row
                   ' instead of adding one.
                   Ctl(x, "txContainerNo").Text = cont & "99"
                   Click(x, "btSave")
               End Sub)
        Assert.Contains("Save Detail Success", UI.AllMessages())
        Assert.Equal(cont & "99", Scalar("Select container_no From baplie_bl_edi Where reference_no = '" & refNo & "'"))
        ' No rack stays under the old number after the rename.
        Assert.Equal("0", Scalar("Select count(*) From baplie_rack_det Where reference_no = '" & refNo & "' and container_no = '" & cont & "01'"))
        ' Both racks are found under the new number, under the same reference.
        Assert.Equal("2", Scalar("Select count(*) From baplie_rack_det Where reference_no = '" & refNo & "' and container_no = '" & cont & "99'"))
        UI.Run(Sub() x.Close())
    End Sub

    ' Export EDI and Export PAT stop at a ticked container missing its weight unit, or on an import its
    ' stowage position, though it is the first (no file yet) and another follows: no BAPLIE.txt.
    <Fact>
    Public Sub ExportEdiAndPatStopAtAContainerMissingAField()
        Dim arrival As New Date(2031, 6, 18, 6, 0, 0)
        Arrange("ZLCL09", 900309, "C309S", arrival, "23")
        Dim f = App.OpenFromMenu(Of frmCLIS)(App.Main.ContainerListToolStripMenuItem1)
        Dim refNo = SaveHeader(f, arrival, "C309S")
        EnterContainer(f, "ZLCU3090101", New String()() {})
        EnterContainer(f, "ZLCU3090102", New String()() {})
        ' Each pair gives the column to blank and a piece of the message expected when export
        ' stops on it.
        For Each fault In New String()() {New String() {"wt_unit", "Weight Unit is Null"}, New String() {"stowage_position", "Stowage Position"}}
            ' Both containers are reset to a valid unit and stowage first, so the blank from the
            ' previous pair does not carry into this one.
            App.Exec("Update baplie_bl_edi Set wt_unit = 'KGM', stowage_position = '0120304' Where reference_no = '" & refNo & "'")
            ' Only the first container is blanked, while the second stays complete, so a file here
            ' would show export went past the first container.
            App.Exec("Update baplie_bl_edi Set " & fault(0) & " = '' Where reference_no = '" & refNo & "' and container_no = 'ZLCU3090101'")
            For Each button In New String() {"btExpEDI", "btExpPAT"}
                Dim edi = EdiFile("BAPLIE.txt")
                If IO.File.Exists(edi) Then IO.File.Delete(edi)
                UI.ClearMessages()
                UI.Run(Sub()
                           Tick(Lv(f, "lsCLIS"), 1, "ZLCU3090101")
                           ' Both are ticked, the faulty one first.
                           Tick(Lv(f, "lsCLIS"), 1, "ZLCU3090102")
                           Click(f, button)
                       End Sub)
                Assert.Contains(fault(1), UI.AllMessages())
                Assert.DoesNotContain("Export File Complete", UI.AllMessages())
                ' No BAPLIE.txt may exist even though the second container alone could have been
                ' written.
                Assert.False(IO.File.Exists(edi), button & " left BAPLIE.txt")
            Next
        Next
        UI.Run(Sub() f.Close())
    End Sub

    ' Export EDI and Export PAT stop, with no file, on a container whose operator is not in the
    ' ship agent master, and Copy Ref. copies a list without racks (issue 35).
    <Fact>
    Public Sub ExportClisStopsOnAContainerItCannotWrite()
        Dim arrival As New Date(2031, 6, 18, 18, 0, 0)
        ' Same callsign as the test before, with an export voyage. Arrange clears that callsign's
        ' headers, whichever test runs first.
        Arrange("ZLCL09", 900309, "C309N", arrival, "22")
        Dim x = App.OpenFromMenu(Of frmCLIS_ex)(App.Main.ContainerListToolStripMenuItem2)
        Dim refNo = SaveHeader(x, arrival, "C309N")
        EnterContainer(x, "ZLCU3090101", New String()() {})
        UI.Run(Sub()
                   ClickRow(Lv(x, "lsCLIS"), 1, "ZLCU3090101")
                   ' A tax number that Arrange put in no ship agent row. Save is not checked here;
                   ' the export is what must stop on it.
                   Ctl(x, "cbOperator").Text = "0105599999909"
                   Click(x, "btSave")
               End Sub)
        For Each button In New String() {"btExpEDI", "btExpPAT"}
            Dim edi = EdiFile("BAPLIE.txt")
            If IO.File.Exists(edi) Then IO.File.Delete(edi)
            UI.ClearMessages()
            UI.Run(Sub()
                       Tick(Lv(x, "lsCLIS"), 1, "ZLCU3090101")
                       Click(x, button)
                   End Sub)
            Assert.DoesNotContain("Export File Complete", UI.AllMessages())
            ' The message names the container the export could not write.
            Assert.Contains("ZLCU3090101", UI.AllMessages())
            Assert.False(IO.File.Exists(edi), button)
        Next

        UI.ClearMessages()
        UI.Run(Sub() Click(x, "btCopyRef"))
        ' The export form reports "Completed" on Copy Ref., and the copy is checked through its
        ' container row.
        Assert.Contains("Completed", UI.AllMessages())
        Dim copyRef = UI.RunGet(Function() Ctl(x, "txRefNo").Text)
        Assert.NotEqual(refNo, copyRef)
        Assert.Equal("ZLCU3090101", Scalar("Select container_no From baplie_bl_edi Where reference_no = '" & copyRef & "'"))
        UI.Run(Sub() x.Close())
    End Sub

    ' The export form on an import vessel (IMPORT, as the vessel picker lists the indicator the import
    ' side last set): Export stops, with no file, at a container with a blank stowage position, and
    ' leaving that position blank is refused, as on the import form (issue 43, find 25).
    <Fact>
    Public Sub ExportClisOnAnImportStopsAtABlankStowagePosition()
        Dim arrival As New Date(2031, 6, 20, 6, 0, 0)
        Arrange("ZLCL10", 900310, "C310S", arrival, "23")
        Dim x = App.OpenFromMenu(Of frmCLIS_ex)(App.Main.ContainerListToolStripMenuItem2)
        ' Set after the form opens and before the header is saved, and the header then shows
        ' IMPORT on the export form.
        sProcessing = "23"
        Dim refNo = SaveHeader(x, arrival, "C310S")
        Assert.Equal("IMPORT", UI.RunGet(Function() Ctl(x, "txProcessing").Text))
        EnterContainer(x, "ZLCU3100101", New String()() {})
        ' The stowage position is blanked in the database, because the form's own leave check
        ' refuses a blank.
        App.Exec("Update baplie_bl_edi Set stowage_position = '' Where reference_no = '" & refNo & "'")
        Dim flat = FlatFile("baplie_xml_file")
        UI.ClearMessages()
        UI.Run(Sub()
                   Tick(Lv(x, "lsCLIS"), 1, "ZLCU3100101")
                   Click(x, "btExport")
               End Sub)
        Assert.Contains("Stowage Position", UI.AllMessages())
        Assert.DoesNotContain("Export File Complete", UI.AllMessages())
        ' Export stops before writing anything, so no flat file exists.
        Assert.False(IO.File.Exists(flat))

        UI.ClearMessages()
        UI.Run(Sub()
                   ' A blank stowage position on the export form with an import header gets the
                   ' same refusal as on frmCLIS; it is refilled so the form can close.
                   TypeAndLeave(Ctl(x, "txStowage"), "")
                   Ctl(x, "txStowage").Text = "0120304"
               End Sub)
        Assert.Contains("ข้อมูลขาเข้า ต้องป้อน Stowage Position ด้วย", UI.AllMessages())
        UI.Run(Sub() x.Close())
    End Sub

    ' Search shows the container it finds, with its own label statuses, though another container was
    ' shown before, on the import and the export form (issue 45, find 26).
    <Fact>
    Public Sub ClisSearchShowsTheContainerFound()
        Dim arrival As New Date(2031, 6, 22, 18, 0, 0)
        ' Processing "23" puts the first half on an import vessel for frmCLIS.
        Arrange("ZLCL11", 900311, "C311N", arrival, "23")
        SearchShowsTheContainerFound(App.OpenFromMenu(Of frmCLIS)(App.Main.ContainerListToolStripMenuItem1), arrival, "C311N", "ZLCU31101")
        Dim arrivalEx As New Date(2031, 6, 23, 18, 0, 0)
        Arrange("ZLCL12", 900312, "C312N", arrivalEx, "22")
        SearchShowsTheContainerFound(App.OpenFromMenu(Of frmCLIS_ex)(App.Main.ContainerListToolStripMenuItem2), arrivalEx, "C312N", "ZLCU31201")
    End Sub

    Private Sub SearchShowsTheContainerFound(ByVal x As Form, ByVal arrival As Date, ByVal voy As String, ByVal cont As String)
        ' The reference is not kept, because the checks below read only form controls.
        SaveHeader(x, arrival, voy)
        EnterContainer(x, cont & "01", New String()() {}, "SEAL 1")
        EnterContainer(x, cont & "02", New String()() {}, "SEAL 2")
        UI.Run(Sub()
                   ClickRow(Lv(x, "lsCLIS"), 1, cont & "01")
                   ' The first container is shown with its seal, so a Search that kept the earlier
                   ' fields would still show SEAL 1.
                   Assert.Equal("SEAL 1", Ctl(x, "txEseal").Text)
                   Ctl(x, "txSContainer").Text = cont & "02"
                   Click(x, "btSearch")
                   ' The found container must be the selected row, and it must also fill the
                   ' detail fields below.
                   Assert.Equal(cont & "02", Lv(x, "lsCLIS").SelectedItems(0).SubItems(1).Text)
                   Assert.Equal(cont & "02", Ctl(x, "txContainerNo").Text)
                   Assert.Equal("SEAL 2", Ctl(x, "txEseal").Text)
                   ' Both status fields of a freshly entered container read "New".
                   Assert.Equal("New", Ctl(x, "txStatus").Text)
                   Assert.Equal("New", Ctl(x, "txStatus_md").Text)
                   x.Close()
               End Sub)
    End Sub
End Class
