Imports System.Text
Imports ZenneLin

' Job 10: Vessel Schedule CUSREP, import (frmCusrep, processing 23) and export (frmCusrep_ex, 22).
Public Class CusrepTests
    ''' <summary>
    ''' Agent code used by every Arrange for the ship agent, the callsign and the vessel row, so the
    ''' vessel that Select Vessel finds belongs to this agent.
    ''' </summary>
    Private Const AGENT As String = "ZLCRAG"
    Private Const AGENT_TAX As String = "0105500000202"
    ''' <summary>
    ''' A Thai master name, so the tests can check that non-ASCII text survives Save, the XML and
    ''' EDI exports, and the fixed-width flat file, where its byte position under code page 874 is
    ''' checked.
    ''' </summary>
    Private Const MASTER_TH As String = "กัปตันสมชาย ใจดี"

    ''' <summary>
    ''' Starts the app, seeds the master rows the form checks codes against, removes earlier CUSREP
    ''' rows of the callsign, then adds one vessel row. Running it again with the same callsign
    ''' leaves the same starting state.
    ''' </summary>
    Private Sub Arrange(ByVal cs As String, ByVal seq As Integer, ByVal voy As String, ByVal arrival As Date, ByVal proc As String)
        App.Start()
        ' A new document: no reference handed on by an earlier job (Import File hands its saved one to the
        ' document form opened next).
        modGParam.sReferenceNo = ""
        ' The ports and berth created here are the codes Fill types. Codes such as ZZZZZ or ZZ9
        ' are used as absent from these masters.
        ShipAgent(AGENT, "ZL CUSREP AGENT", AGENT_TAX, "000002")
        Callsign(cs, "ZL CUSREP STAR", AGENT)
        Port("THZCA", "ZL CUSREP PORT")
        Port("SGZCB", "ZL LAST PORT")
        Port("HKZCC", "ZL NEXT PORT")
        Berth("ZCB1", "ZL BERTH ONE")
        ' Detail rows go first: their subquery finds them through the reference numbers of the
        ' callsign's headers. If the headers were deleted first, these details could no longer be
        ' found by callsign.
        App.Exec("Delete From cusrep_det_edi Where reference_no In (Select reference_no From cusrep_edi Where callsign = '" & cs & "')")
        App.Exec("Delete From cusrep_edi Where callsign = '" & cs & "'")
        ' The vessel row that btnVessel offers, keyed by seq. The first test checks its c_select
        ' after Save. The processing indicator is "23" for import and "22" for export in these
        ' tests.
        VesselRow(seq, cs, voy, arrival, proc, "THZCA", AGENT, AGENT_TAX, "")
    End Sub

    ' The import (frmCusrep) or the export (frmCusrep_ex) schedule, opened from its menu.
    Private Shared Function OpenSchedule(ByVal export As Boolean) As Form
        ' Returned as Form, so callers reach controls by name through UI.Field, which works for
        ' both form types.
        If export Then Return App.OpenFromMenu(Of frmCusrep_ex)(App.Main.VesselScheduleToolStripMenuItem2)
        Return App.OpenFromMenu(Of frmCusrep)(App.Main.VesselScheduleToolStripMenuItem1)
    End Function

    ' Clicks the buttons of a form, in turn.
    Private Shared Sub Click(ByVal f As Form, ByVal ParamArray buttons As String())
        ' Buttons are clicked in the order given. The Save Edit test depends on btAdd, btnEdit and
        ' then btEditH.
        For Each b In buttons
            UI.Field(Of Button)(f, b).PerformClick()
        Next
    End Sub

    ' What a person enters after Select Vessel: mode of transport, master, ports, berth, weight, unit.
    Private Sub Fill(ByVal f As Form, ByVal weight As String)
        ' Looks controls up by name, so the same filling works on frmCusrep and frmCusrep_ex.
        Dim c = Function(name As String) UI.Field(Of Control)(f, name)
        ' Picks the list entry whose text starts with "1 |". Leave is then raised by hand, so the
        ' form's leave handling runs as if a person had tabbed out.
        PickFromList(CType(c("cbModTran"), ComboBox), "1 |")
        Raise(c("cbModTran"), "Leave")
        ' The master name is set without leaving the box. Only codes are typed and left, since
        ' codes are checked on leave.
        c("txMaster").Text = MASTER_TH
        TypeAndLeave(c("txLastport"), "SGZCB")
        TypeAndLeave(c("txNextport"), "HKZCC")
        TypeAndLeave(c("txBerthNo"), "ZCB1")
        ' Weight is passed as typed text. Callers use "12500.5", "800", "4321" and "100", and the
        ' stored and exported values are checked against them.
        TypeAndLeave(c("txGWeight"), weight)
        TypeAndLeave(c("cbUnit"), "KGM")
    End Sub

    ''' <summary>
    ''' One reference is carried through every step: save, edit, header edit, flat file, XML, then
    ''' EDI and PAT. The EDI check relies on the voyage that the header edit changed.
    ''' </summary>
    <Fact>
    Public Sub ImportScheduleSavedEditedExported()
        Dim arrival As New Date(2031, 4, 2, 6, 0, 0)
        Arrange("ZLCR01", 900101, "C201S", arrival, "23")
        Dim f = App.OpenFromMenu(Of frmCusrep)(App.Main.VesselScheduleToolStripMenuItem1)

        ' Select Vessel, fill, Save: a new reference with header and detail.
        OnSelectVessel(arrival, "C201S")
        ' Messages are cleared so that the Update Success check below sees only this save.
        UI.ClearMessages()
        UI.Run(Sub()
                   f.btnVessel.PerformClick()
                   Assert.Equal("ZLCR01", f.cbCallsign.Text)
                   Assert.Equal("C201S", f.txVoy.Text)
                   Fill(f, "12500.5")
                   f.btnSave.PerformClick()
               End Sub)
        Assert.Contains("Update Success", UI.AllMessages())
        Dim refNo = UI.RunGet(Function() f.txRefno.Text)
        ' Every reference saved here is expected to begin with AAAA.
        Assert.StartsWith("AAAA", refNo)
        Dim h = App.Query("Select * From cusrep_edi Where reference_no = '" & refNo & "'")
        Assert.Equal(1, h.Rows.Count)
        Assert.Equal(MASTER_TH, h.Rows(0)("master_name").ToString())
        Assert.Equal("23", h.Rows(0)("processing_indicator").ToString())
        Dim d = App.Query("Select * From cusrep_det_edi Where reference_no = '" & refNo & "'")
        Assert.Equal(1, d.Rows.Count)
        ' The typed 12500.5 is stored as the decimal 12500.5 in the detail row.
        Assert.Equal(12500.5D, CDec(d.Rows(0)("gwt")))
        Assert.Equal("ZCB1", d.Rows(0)("ad_no").ToString())
        ' Saving marks the chosen vessel row as taken, with c_select set to 'Y' on seq 900101.
        Assert.Equal("Y", Scalar("Select c_select From vessel_edi Where seq_no = 900101"))

        ' Edit: reopened through frmSelectdata, the next port changed and saved in place.
        OnSelectData(refNo)
        UI.ClearMessages()
        UI.Run(Sub()
                   ' btAdd followed by btnEdit loads the reference that OnSelectData answers, so
                   ' txRefno must equal the saved one.
                   f.btAdd.PerformClick()
                   f.btnEdit.PerformClick()
                   Assert.Equal(refNo, f.txRefno.Text)
                   Assert.Equal(MASTER_TH, f.txMaster.Text)
                   Assert.Equal("SGZCB", f.txLastport.Text)
                   ' The next port is set to the same code as the last port. The check below reads
                   ' it back from the existing detail row, so it was updated rather than added
                   ' under a new reference.
                   TypeAndLeave(f.txNextport, "SGZCB")
                   f.btnSave.PerformClick()
               End Sub)
        Assert.Contains("Update Success", UI.AllMessages())
        Assert.Equal("SGZCB", Scalar("Select next_port From cusrep_det_edi Where reference_no = '" & refNo & "'"))

        ' Edit Header / Save Edit: a changed nationality is stored and logged with its old value; a changed
        ' voyage reaches the header too.
        UI.ClearMessages()
        UI.Run(Sub()
                   ' Edit Header unlocks the header fields. Save Edit then stores them and writes
                   ' a log row for each changed field.
                   f.btEditH.PerformClick()
                   f.txNational.Text = "SG"
                   f.txVoy.Text = "C201X"
                   f.btSEdit.PerformClick()
               End Sub)
        Assert.Contains("Save Edit Success", UI.AllMessages())
        Assert.Equal("SG", Scalar("Select nationality From cusrep_edi Where reference_no = '" & refNo & "'"))
        Assert.Equal("C201X", Scalar("Select voyage From cusrep_edi Where reference_no = '" & refNo & "'"))
        ' The log keeps TH, the nationality the header held before this edit.
        Assert.Equal("TH", Scalar("Select OldData From tblLogEditField Where DocType = 'CUSREP' and RefNo = '" & refNo & "' and FieldNameEdit = 'Nationality'"))

        ' Export: the flat file of the profile, two fixed-width records, the Thai master name in code page 874.
        Dim flat = FlatFile("cusrep_xml_file")
        UI.ClearMessages()
        UI.Run(Sub() f.btnExport.PerformClick())
        Assert.Contains("Export File Complete : 1 Port", UI.AllMessages())
        Dim lines = ReadFlat(flat)
        Assert.Equal(2, lines.Length)
        ' Fixed record widths: 299 characters for the header record and 101 for the detail record.
        Assert.Equal(299, lines(0).Length)
        Assert.Equal(101, lines(1).Length)
        ' Mid is 1-based, so the reference occupies columns 1 to 13 of the header record.
        Assert.Equal(refNo, Trim(Mid(lines(0), 1, 13)))
        Assert.Equal(MASTER_TH, Trim(Mid(lines(0), 112, 70)))
        Dim raw = IO.File.ReadAllBytes(flat)
        Dim thai = Encoding.GetEncoding(874).GetBytes(MASTER_TH)
        ' 299 + 2 + 101 + 2 = 404 bytes means each record ends in a two-byte line break. It also
        ' means every character, the Thai ones included, takes one byte, as code page 874 gives.
        Assert.Equal(299 + 2 + 101 + 2, raw.Length)
        ' IndexOf returns a zero-based offset, so 111 is column 112, the same place the Mid check
        ' above reads.
        Assert.True(IndexOf(raw, thai) = 111, "Thai master name not at column 112 in code page 874")
        Assert.Equal("SGZCB", Trim(Mid(lines(1), 65, 5)))
        ' 12500.5 is written with three implied decimals and no point. That gives 12500500,
        ' right-aligned in 11 columns behind three spaces.
        Assert.Equal("   12500500", Mid(lines(1), 86, 11))

        ' Export XML: ebxml_VSED_<ref>_..._TCD.XML in the XML folder; the flat file is gone.
        UI.ClearMessages()
        UI.Run(Sub() f.btXML.PerformClick())
        Assert.Contains("Export XML File To", UI.AllMessages())
        ' XML files are found by document type VSED and the reference.
        Dim xmls = XmlFiles("VSED", refNo)
        Assert.NotEmpty(xmls)
        Dim xml = IO.File.ReadAllText(xmls(0))
        Assert.Contains("<MasterName>" & MASTER_TH & "</MasterName>", xml)
        ' In XML the weight keeps a decimal point with three places.
        Assert.Contains("<Weight>12500.500</Weight>", xml)
        Assert.False(IO.File.Exists(flat))

        ' Export EDI and Export PAT: one record in the profile's EDI folder, CUSREP.txt.
        For Each b In {f.btEDI, f.btPAT}
            Dim edi = EdiFile("CUSREP.txt")
            UI.ClearMessages()
            UI.Run(Sub() b.PerformClick())
            ' This message has two spaces before Port, unlike the flat-file export message above.
            Assert.Contains("Export File Complete : 1  Port", UI.AllMessages())
            Dim rec = ReadFlat(edi)
            Assert.Equal(1, rec.Length)
            ' The record carries C201X, the voyage set by Edit Header, not the C201S the vessel
            ' was saved with.
            Assert.Contains("C201X", rec(0))
            Assert.Contains(MASTER_TH, rec(0))
        Next
        UI.Run(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub ImportScheduleReopenedFromMainscreen()
        Dim arrival As New Date(2031, 4, 3, 7, 0, 0)
        Arrange("ZLCR02", 900102, "C202S", arrival, "23")
        ' The form is opened and saved here only so that mainscreen has a reference to reopen.
        Dim f = App.OpenFromMenu(Of frmCusrep)(App.Main.VesselScheduleToolStripMenuItem1)
        OnSelectVessel(arrival, "C202S")
        UI.Run(Sub()
                   f.btnVessel.PerformClick()
                   Fill(f, "800")
                   f.btnSave.PerformClick()
               End Sub)
        Dim refNo = UI.RunGet(Function() f.txRefno.Text)
        Assert.NotEqual("", refNo)

        ' True reopens from the import list; the export test passes False for the Manifest -
        ' Export list.
        ReopenFromMainscreen("CUSREP", "ZLCR02", arrival, refNo, True)
        ' The form opened by the double-click is looked up as an open child of the main window.
        Dim g = Child(Of frmCusrep)()
        Assert.NotNull(g)
        UI.Run(Sub()
                   Assert.Equal(refNo, g.txRefno.Text)
                   Assert.Equal("C202S", g.txVoy.Text)
                   Assert.Equal(MASTER_TH, g.txMaster.Text)
                   g.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub ExportScheduleSavedExported()
        Dim arrival As New Date(2031, 4, 4, 18, 0, 0)
        ' Processing indicator 22 marks the export schedule. It is checked in the header row and
        ' in the flat file.
        Arrange("ZLCR03", 900103, "C203N", arrival, "22")
        Dim f = App.OpenFromMenu(Of frmCusrep_ex)(App.Main.VesselScheduleToolStripMenuItem2)
        OnSelectVessel(arrival, "C203N")
        UI.ClearMessages()
        UI.Run(Sub()
                   f.btnVessel.PerformClick()
                   Fill(f, "4321")
                   f.btnSave.PerformClick()
               End Sub)
        Assert.Contains("Success", UI.AllMessages())
        Dim refNo = UI.RunGet(Function() f.txRefno.Text)
        Assert.Equal("22", Scalar("Select processing_indicator From cusrep_edi Where reference_no = '" & refNo & "'"))
        Assert.Equal(4321D, CDec(Scalar("Select gwt From cusrep_det_edi Where reference_no = '" & refNo & "'")))

        Dim flat = FlatFile("cusrep_xml_file")
        UI.Run(Sub() f.btnExport.PerformClick())
        Dim lines = ReadFlat(flat)
        Assert.Equal(2, lines.Length)
        Assert.Equal(refNo, Trim(Mid(lines(0), 1, 13)))
        ' The indicator sits at columns 15 and 16, one column after the 13-character reference.
        Assert.Equal("22", Mid(lines(0), 15, 2))

        UI.ClearMessages()
        UI.Run(Sub() f.btXML.PerformClick())
        Assert.NotEmpty(XmlFiles("VSED", refNo))
        Assert.False(IO.File.Exists(flat))
        UI.Run(Sub() f.Close())

        ' Reopened from mainscreen's Manifest - Export list by double-click.
        ReopenFromMainscreen("CUSREP", "ZLCR03", arrival, refNo, False)
        ' The reopened form must be frmCusrep_ex, since the row came from the export list.
        Dim g = Child(Of frmCusrep_ex)()
        Assert.NotNull(g)
        UI.Run(Sub()
                   Assert.Equal(refNo, g.txRefno.Text)
                   Assert.Equal("C203N", g.txVoy.Text)
                   g.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub SaveRefusesMissingFieldsAndUnknownCodes()
        Dim arrival As New Date(2031, 4, 5, 8, 0, 0)
        Arrange("ZLCR04", 900104, "C204S", arrival, "23")
        ' Fill runs once here, and again in each case below.
        Dim f = App.OpenFromMenu(Of frmCusrep)(App.Main.VesselScheduleToolStripMenuItem1)
        OnSelectVessel(arrival, "C204S")
        UI.Run(Sub()
                   f.btnVessel.PerformClick()
                   Fill(f, "100")
               End Sub)
        ' Each required field emptied in turn is refused with its message; nothing is written.
        Dim cases As New Dictionary(Of String, Action) From {
            {"Master Name", Sub() f.txMaster.Text = ""},
            {"Next Port", Sub() f.txNextport.Text = ""},
            {"Last Port", Sub() f.txLastport.Text = ""},
            {"Berth No.", Sub() f.txBerthNo.Text = ""},
            {"Gross Weight", Sub() f.txGWeight.Text = ""}}
        ' Each case refills every field and then empties one, so at Save only that field is
        ' missing. The refill also restores the field the previous case emptied.
        For Each c In cases
            UI.ClearMessages()
            UI.Run(Sub()
                       Fill(f, "100")
                       c.Value.Invoke()
                       f.btnSave.PerformClick()
                   End Sub)
            ' The expected message is the same Thai prefix followed by the dictionary key.
            Assert.Contains("กรุณาใส่ค่า " & c.Key, UI.AllMessages())
        Next
        ' After all five refusals, not one header row exists for the callsign.
        Assert.Equal("0", Scalar("Select count(*) From cusrep_edi Where callsign = 'ZLCR04'"))

        ' Codes not in their master are refused when the field is left (each put right again, as the
        ' form keeps the focus in a refused field).
        UI.ClearMessages()
        UI.Run(Sub()
                   ' A bad code is put right within the same UI.Run. Otherwise the focus kept in
                   ' the refused field would carry into the next step.
                   TypeAndLeave(f.txNextport, "ZZZZZ")
                   f.txNextport.Text = "HKZCC"
               End Sub)
        Assert.Contains("ไม่พบ Port นี้ในฐานข้อมูล", UI.AllMessages())
        UI.ClearMessages()
        UI.Run(Sub()
                   TypeAndLeave(f.txBerthNo, "ZZ9")
                   f.txBerthNo.Text = "ZCB1"
               End Sub)
        Assert.Contains("ไม่พบ Berth No นี้ในระบบ", UI.AllMessages())
        UI.ClearMessages()
        UI.Run(Sub()
                   TypeAndLeave(f.cbUnit, "LBR")
                   f.cbUnit.Text = "KGM"
               End Sub)
        Assert.Contains("ไม่พบ Weight Unit นี้ในระบบ", UI.AllMessages())

        ' "F3" beside Last Port and Next Port open the port picker.
        OnPickPort("SGZCB")
        OnPickPort("HKZCC")
        UI.Run(Sub()
                   f.btnF31.PerformClick()
                   f.btnF32.PerformClick()
                   Assert.Equal("SGZCB", f.txLastport.Text)
                   Assert.Equal("HKZCC", f.txNextport.Text)
                   f.Close()
               End Sub)
    End Sub

    ' Gross weight typed with a slip (not a number) and left: it stays as typed, as a blank box does,
    ' and the form goes on; a number is still shown with three decimals.
    <Fact>
    Public Sub GrossWeightNotANumberLeftAsTyped()
        ' No Arrange is needed: only the weight box is touched, so no vessel or master rows are
        ' used. The reference is still cleared for a new document.
        App.Start()
        modGParam.sReferenceNo = ""
        For Each export In {False, True}
            Dim f = OpenSchedule(export)
            UI.Run(Sub()
                       Dim w = UI.Field(Of TextBox)(f, "txGWeight")
                       ' The typed text has the letter O where a zero would be, so it is not a
                       ' number.
                       TypeAndLeave(w, "12O0")
                       Assert.Equal("12O0", w.Text)
                       TypeAndLeave(w, "1234.5")
                       ' A number is reformatted on leave with a thousands separator and three
                       ' decimals, so 1234.5 becomes 1,234.500.
                       Assert.Equal("1,234.500", w.Text)
                       f.Close()
                   End Sub)
        Next
    End Sub

    ' Message Function cleared before Export: refused with its message, and no half-written flat file.
    <Fact>
    Public Sub ExportRefusedWithoutMessageFunction()
        Dim arrival As New Date(2031, 4, 6, 8, 0, 0)
        Arrange("ZLCR05", 900105, "C205S", arrival, "23")
        Dim f = App.OpenFromMenu(Of frmCusrep)(App.Main.VesselScheduleToolStripMenuItem1)
        OnSelectVessel(arrival, "C205S")
        Dim flat = FlatFile("cusrep_xml_file")
        UI.Run(Sub()
                   f.btnVessel.PerformClick()
                   Fill(f, "100")
                   ' Message Function is cleared after Fill, so it is the only missing value when
                   ' Export runs.
                   f.cbMessage.Text = ""
               End Sub)
        UI.ClearMessages()
        UI.Run(Sub() f.btnExport.PerformClick())
        Assert.Contains("กรุณาใส่ค่า Message Function", UI.AllMessages())
        ' No file at the path shows that nothing was written, not even in part.
        Assert.False(IO.File.Exists(flat))
        UI.Run(Sub() f.Close())
    End Sub

    ' Message Function cleared before Save, import and export: refused with its message, and no header
    ' row is stored without its detail.
    <Fact>
    Public Sub SaveRefusedWithoutMessageFunction()
        Dim arrival As New Date(2031, 4, 8, 8, 0, 0)
        For Each export In {False, True}
            ' Each form gets its own callsign and voyage, so rows saved in one pass are not
            ' counted in the other.
            Dim cs = If(export, "ZLCR08", "ZLCR07"), voy = If(export, "C208N", "C207S")
            Arrange(cs, If(export, 900108, 900107), voy, arrival, If(export, "22", "23"))
            Dim f = OpenSchedule(export)
            OnSelectVessel(arrival, voy)
            UI.Run(Sub()
                       Click(f, "btnVessel")
                       Fill(f, "100")
                       UI.Field(Of ComboBox)(f, "cbMessage").Text = ""
                   End Sub)
            UI.ClearMessages()
            UI.Run(Sub() Click(f, "btnSave"))
            Assert.Contains("กรุณาใส่ค่า Message Function", UI.AllMessages())
            ' A zero count means no header row was kept, and so no header without its detail.
            Assert.Equal("0", Scalar("Select count(*) From cusrep_edi Where callsign = '" & cs & "'"))
            UI.Run(Sub() f.Close())
        Next
    End Sub

    ' Save Edit with a callsign whose master has no net tonnage, import and export: refused with its
    ' error, and nothing of the edit is stored, not even its log rows.
    <Fact>
    Public Sub SaveEditRefusedWritesNoLog()
        Dim arrival As New Date(2031, 4, 7, 8, 0, 0)
        For Each export In {False, True}
            Dim cs = If(export, "ZLCR6E", "ZLCR06"), voy = If(export, "C206N", "C206S")
            Arrange(cs, If(export, 900109, 900106), voy, arrival, If(export, "22", "23"))
            ' A second callsign whose net tonnage is cleared. Choosing it in the edit leaves txNet
            ' empty, which is what makes Save Edit fail.
            Callsign("ZLCR6B", "ZL CUSREP MOON", AGENT)
            App.Exec("Update callsign Set nrt = NULL Where callsign = 'ZLCR6B'")
            Dim f = OpenSchedule(export)
            Dim c = Function(name As String) UI.Field(Of Control)(f, name)
            OnSelectVessel(arrival, voy)
            UI.Run(Sub()
                       Click(f, "btnVessel")
                       Fill(f, "100")
                       Click(f, "btnSave")
                   End Sub)
            Dim refNo = UI.RunGet(Function() c("txRefno").Text)
            Assert.NotEqual("", refNo)
            OnSelectData(refNo)
            UI.ClearMessages()
            UI.Run(Sub()
                       ' The order matters: load the saved reference, enter edit mode, then unlock
                       ' the header.
                       Click(f, "btAdd", "btnEdit", "btEditH")
                       PickFromList(CType(c("cbCallsign"), ComboBox), "ZLCR6B |")
                       Raise(c("cbCallsign"), "Leave")
                       ' Both Leave and LostFocus are raised, as a person moving out of the box
                       ' would cause. The empty txNet is checked afterwards.
                       Raise(c("cbCallsign"), "LostFocus")
                       Assert.Equal("", c("txNet").Text)
                       Click(f, "btSEdit")
                   End Sub)
            Assert.Contains("Save Edit Error", UI.AllMessages())
            ' No log rows exist for the reference even though the callsign was changed, so the
            ' logging did not survive the failed save.
            Assert.Equal("0", Scalar("Select count(*) From tblLogEditField Where DocType = 'CUSREP' and RefNo = '" & refNo & "'"))
            ' The header still holds the callsign it was saved with.
            Assert.Equal(cs, Scalar("Select callsign From cusrep_edi Where reference_no = '" & refNo & "'"))
            UI.Run(Sub() f.Close())
        Next
    End Sub

    ''' <summary>
    ''' A plain byte search that returns the zero-based offset of the first match, or -1. If part is
    ''' longer than data the loop never runs and -1 comes back; an empty part matches at 0.
    ''' </summary>
    Private Shared Function IndexOf(ByVal data As Byte(), ByVal part As Byte()) As Integer
        For i As Integer = 0 To data.Length - part.Length
            Dim ok = True
            For j As Integer = 0 To part.Length - 1
                ' One differing byte rejects this start, and the search moves on to the next
                ' offset.
                If data(i + j) <> part(j) Then ok = False : Exit For
            Next
            If ok Then Return i
        Next
        Return -1
    End Function
End Class
