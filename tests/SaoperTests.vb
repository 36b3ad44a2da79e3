Imports ZenneLin

' Job 11: Ship Agent Operator SAOPER, import (frmSOAMAN, processing 23) and export (frmSOAMAN_ex, 22).
Public Class SaoperTests
    ''' <summary>
    ''' AGENT and OPER are both registered as ship agents by Arrange. The form's operator list
    ''' offers them by name, and their tax IDs are what the saved line rows carry, so later
    ''' assertions and row selections find lines by these two values.
    ''' </summary>
    Private Const AGENT As String = "ZLSAAG"
    Private Const AGENT_TAX As String = "0105500000303"
    Private Const OPER As String = "ZLSAOP"
    Private Const OPER_TAX As String = "0105500000404"
    ''' <summary>
    ''' This package unit code is seeded into RFPKG by Arrange, picked by FillLine, and expected
    ''' back in the saved line's pkg_unit and in the unit check on leaving the field.
    ''' </summary>
    Private Const PKG As String = "ZP"

    ''' <summary>
    ''' Builds the fixed world each test starts from: master rows for agents, callsign, port and
    ''' package units, no earlier headers or lines for the callsign, and one vessel row. The vessel
    ''' row carries the processing indicator (23 for import, 22 for export) and a received control
    ''' number, which may be empty. Returns the profile company's tax number, which a saved header
    ''' must carry.
    ''' </summary>
    Private Function Arrange(ByVal cs As String, ByVal seq As Integer, ByVal voy As String, ByVal arrival As Date, ByVal proc As String, ByVal rcv As String) As String
        App.Start()
        ' A new document: no reference handed on by an earlier job (Import File hands its saved one to the
        ' document form opened next).
        modGParam.sReferenceNo = ""
        ' The company tax number is read before any form opens, so it can be compared with what
        ' btVessel puts in txComTaxNo.
        Dim company = ProfileCompany()
        ShipAgent(AGENT, "ZL SAOPER AGENT", AGENT_TAX, "000003")
        ShipAgent(OPER, "ZL CONTAINER OPERATOR", OPER_TAX, "000004")
        Callsign(cs, "ZL SAOPER STAR", AGENT)
        Port("THZSA", "ZL SAOPER PORT")
        ' Each package row is deleted and then inserted, so the insert never meets an existing
        ' key. Only the insert is asserted, because the delete legitimately touches no row on a
        ' first run.
        For Each p In {"ZN", "ZO", PKG}
            App.Exec("Delete From RFPKG Where G_UNITC = '" & p & "'")
            Assert.True(App.Exec("Insert Into RFPKG (G_UNITC, G_UNITN) Values ('" & p & "','ZL PACKAGE " & p & "')"))
        Next
        ' Lines go before headers, both by callsign, so counts such as the zero headers in the
        ' validation test cannot pick up rows from an earlier run.
        App.Exec("Delete From mman_bl_edi Where callsign = '" & cs & "'")
        App.Exec("Delete From mman_edi Where callsign = '" & cs & "'")
        VesselRow(seq, cs, voy, arrival, proc, "THZSA", AGENT, AGENT_TAX, rcv)
        Return company
    End Function

    ' One container operator line as a person enters it: operator from the list, weight, units, counts.
    Private Sub FillLine(ByVal f As Form, ByVal operatorName As String, ByVal gross As String)
        ' Controls are looked up by name rather than through a typed field, so the same steps fill
        ' both frmSOAMAN and frmSOAMAN_ex.
        Dim c = Function(name As String) UI.Field(Of Control)(f, name)
        PickFromList(CType(c("cbOperator"), ComboBox), operatorName)
        ' Choosing from the list does not leave the field, so LostFocus is raised by hand, as a
        ' person tabbing out would. The branch assertions in the replacement test depend on the
        ' form reacting to this.
        Raise(c("cbOperator"), "LostFocus")
        TypeAndLeave(c("txGross"), gross)
        TypeAndLeave(c("cbGUnit"), "KGM")
        TypeAndLeave(c("txPackage"), "120")
        ' The package unit is picked and then Leave is raised, because the unit is checked against
        ' its master only when the field is left. An unknown code such as Q9 is refused at that
        ' point.
        PickFromList(CType(c("cbPUnit"), ComboBox), PKG)
        Raise(c("cbPUnit"), "Leave")
        TypeAndLeave(c("txNOHbl"), "3")
        TypeAndLeave(c("txNOCont"), "2")
    End Sub

    <Fact>
    Public Sub ImportOperatorReportSavedDeletedCopiedExported()
        ' The date and time match the arrival_date written into cusrep_edi below, so the customs
        ' record belongs to this vessel call.
        Dim arrival As New Date(2031, 5, 6, 10, 0, 0)
        ' Indicator 23 with an empty received number, so the number has to come from the customs
        ' record through btRCV.
        Dim company = Arrange("ZLSA01", 900201, "S301N", arrival, "23", "")
        ' A vessel schedule accepted by customs: its received control number is what "..." fetches.
        App.Exec("Delete From cusrep_det_edi Where reference_no = 'ZLSARCV000001'")
        App.Exec("Delete From cusrep_edi Where reference_no = 'ZLSARCV000001'")
        App.Exec("Insert Into cusrep_edi (reference_no, received_ctrn_no, processing_indicator, callsign, voyage, arrival_date) Values ('ZLSARCV000001','ZLRCV0000001','23','ZLSA01','S301N','2031-05-06 10:00:00')")
        App.Exec("Insert Into cusrep_det_edi (seq_no, reference_no, voyage, arrival_date, port_of_discharge) Values (1,'ZLSARCV000001','S301N','2031-05-06 10:00:00','THZSA')")
        Dim f = App.OpenFromMenu(Of frmSOAMAN)(App.Main.ShipAgentOperatorToolStripMenuItem)

        ' The picks are queued before the run, because btVessel and btRCV open their pickers
        ' inside it. The vessel is chosen by arrival and voyage, and the customs record by its
        ' reference, whose received_ctrn_no the form then shows.
        OnSelectVessel(arrival, "S301N")
        OnSelectData("ZLSARCV000001")
        UI.ClearMessages()
        ' The order matters: the vessel fills callsign and company, then RCV fills the received
        ' number, and only then is a complete line saved.
        UI.Run(Sub()
                   f.btVessel.PerformClick()
                   Assert.Equal("ZLSA01", f.txCallsign.Text)
                   Assert.Equal(company, f.txComTaxNo.Text)
                   f.btRCV.PerformClick()
                   Assert.Equal("ZLRCV0000001", f.txRCVNo.Text)
                   FillLine(f, "ZL CONTAINER OPERATOR", "2500.75")
                   f.btSave.PerformClick()
               End Sub)
        Assert.Contains("Update Success", UI.AllMessages())
        Dim refNo = UI.RunGet(Function() f.txRefNo.Text)
        Assert.StartsWith("AAAA", refNo)
        Dim h = App.Query("Select * From mman_edi Where reference_no = '" & refNo & "'")
        Assert.Equal(1, h.Rows.Count)
        Assert.Equal("ZLRCV0000001", h.Rows(0)("received_ctrn_no").ToString())
        Assert.Equal(company, h.Rows(0)("company_tax_no").ToString())
        Dim l = App.Query("Select * From mman_bl_edi Where reference_no = '" & refNo & "'")
        Assert.Equal(1, l.Rows.Count)
        Assert.Equal(OPER_TAX, l.Rows(0)("container_opt_tax_id").ToString())
        Assert.Equal(2500.75D, CDec(l.Rows(0)("gwt")))
        Assert.Equal(PKG, l.Rows(0)("pkg_unit").ToString())
        ' Saving also flags the vessel row itself (mman_tran becomes Y), not just the new header
        ' and line.
        Assert.Equal("Y", Scalar("Select mman_tran From vessel_edi Where seq_no = 900201"))

        ' A second line (the agent as operator), then deleted again from the list.
        UI.ClearMessages()
        UI.Run(Sub()
                   FillLine(f, "ZL SAOPER AGENT", "100")
                   f.btSave.PerformClick()
                   Assert.Equal(2, f.lsSAOMAN.Items.Count)
               End Sub)
        Assert.Equal("2", Scalar("Select count(*) From mman_bl_edi Where reference_no = '" & refNo & "'"))
        UI.ClearMessages()
        UI.Run(Sub()
                   ' Column 4 of the list holds the operator tax ID, so rows are selected by value
                   ' rather than by position.
                   SelectRow(f.lsSAOMAN, 4, AGENT_TAX)
                   f.btDel.PerformClick()
                   Assert.Equal(1, f.lsSAOMAN.Items.Count)
               End Sub)
        Assert.Contains("Delete Record", UI.AllMessages())
        ' Only the agent's line is gone; OPER's line stays and is the one exported below.
        Assert.Equal("0", Scalar("Select count(*) From mman_bl_edi Where reference_no = '" & refNo & "' and container_opt_tax_id = '" & AGENT_TAX & "'"))

        ' Export: header 176 and one line of 59 characters in the profile's SAOPER file.
        Dim flat = FlatFile("mman_xml_file")
        UI.ClearMessages()
        UI.Run(Sub()
                   f.Button10.PerformClick()
                   f.btExport.PerformClick()
               End Sub)
        ' The count in the message is the number of lines left after the delete, here 1.
        Assert.Contains("Export File Complete : 1 Container Operator(s)", UI.AllMessages())
        Dim lines = ReadFlat(flat)
        Assert.Equal(2, lines.Length)
        Assert.Equal(176, lines(0).Length)
        Assert.Equal(59, lines(1).Length)
        ' The header is fixed-width: reference in columns 1 to 13, received number in 14 to 30,
        ' company tax number in 31 to 47, each padded with spaces, hence the Trim.
        Assert.Equal(refNo, Trim(Mid(lines(0), 1, 13)))
        Assert.Equal("ZLRCV0000001", Trim(Mid(lines(0), 14, 17)))
        Assert.Equal(company, Trim(Mid(lines(0), 31, 17)))
        Assert.Equal(OPER_TAX, Trim(Mid(lines(1), 1, 17)))
        ' The weight is written right-aligned in 11 characters with three implied decimals. For
        ' example, 2500.75 becomes 2500750, padded as four spaces plus 2500750.
        Assert.Equal("    2500750", Mid(lines(1), 35, 11))
        Assert.Equal("Y", Mid(lines(1), 59, 1))

        ' Export EDI and Export PAT: a header and one operator record in the EDI folder's MMAN.txt.
        For Each b In {f.btEDI, f.btPAT}
            Dim edi = EdiFile("MMAN.txt")
            UI.ClearMessages()
            UI.Run(Sub() b.PerformClick())
            Assert.Contains("Export File Complete : 1  Container Operator(s)", UI.AllMessages())
            Assert.Equal(2, ReadFlat(edi).Length)
        Next

        ' Export XML: ebxml_SAOPER_<ref>_..._TCD.XML; the flat file is gone.
        UI.ClearMessages()
        UI.Run(Sub() f.btXML.PerformClick())
        Assert.Contains("Export XML File To", UI.AllMessages())
        Dim xmls = XmlFiles("SAOPER", refNo)
        Assert.True(xmls.Length > 0, UI.AllMessages())
        Assert.Contains("<ReceivedControlNumber>ZLRCV0000001</ReceivedControlNumber>", IO.File.ReadAllText(xmls(0)))
        ' Exporting XML removes the flat file written by btExport.
        Assert.False(IO.File.Exists(flat))

        ' Copy Ref.: a new reference with the header (berth and branches as an import leaves them) and its
        ' line, shown on the form.
        App.Exec("Update mman_edi Set berth_no = 'ZB1', company_branch = '000002', shipagent_branch = '000003' Where reference_no = '" & refNo & "'")
        UI.ClearMessages()
        UI.Run(Sub() f.btCopyRef.PerformClick())
        Assert.Contains("Completed", UI.AllMessages())
        ' The copy is taken to be the highest reference for the callsign. NotEqual confirms that
        ' it is a new reference and not the original.
        Dim copyRef = Scalar("Select max(reference_no) From mman_edi Where callsign = 'ZLSA01'")
        Assert.NotEqual(refNo, copyRef)
        Assert.Equal("1", Scalar("Select count(*) From mman_bl_edi Where reference_no = '" & copyRef & "'"))
        ' The three columns are joined with '|' so that one scalar compares them all at once.
        Assert.Equal("ZB1|000002|000003", Scalar("Select berth_no + '|' + company_branch + '|' + shipagent_branch From mman_edi Where reference_no = '" & copyRef & "'"))
        Assert.Equal(copyRef, UI.RunGet(Function() f.txRefNo.Text))

        ' Edit: the first reference picked again, Edit H / Save Edit changes its received control
        ' number and logs the old one.
        OnSelectData(refNo)
        UI.ClearMessages()
        UI.Run(Sub()
                   f.btEdit.PerformClick()
                   Assert.Equal(refNo, f.txRefNo.Text)
                   Assert.Equal(1, f.lsSAOMAN.Items.Count)
                   ' Edit H opens the header for change, and Save Edit writes it. The old received
                   ' number is logged in tblLogEditField against the new one.
                   f.btEditH.PerformClick()
                   f.txRCVNo.Text = "ZLRCV0000009"
                   f.btSEdit.PerformClick()
               End Sub)
        Assert.Contains("Save Edit Success", UI.AllMessages())
        Assert.Equal("ZLRCV0000009", Scalar("Select received_ctrn_no From mman_edi Where reference_no = '" & refNo & "'"))
        Assert.Equal("ZLRCV0000001", Scalar("Select OldData From tblLogEditField Where DocType = 'SAOPER' and RefNo = '" & refNo & "' and NewData = 'ZLRCV0000009'"))
        ' The form is closed first, so the form found after the double-click can only be the
        ' reopened one.
        UI.Run(Sub() f.Close())

        ' Reopened from mainscreen's list by double-click.
        ReopenFromMainscreen("SAOPER", "ZLSA01", arrival, refNo, True)
        ' g is the frmSOAMAN that the mainscreen double-click opened.
        Dim g = Child(Of frmSOAMAN)()
        Assert.NotNull(g)
        UI.Run(Sub()
                   Assert.Equal(refNo, g.txRefNo.Text)
                   Assert.Equal(1, g.lsSAOMAN.Items.Count)
                   g.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub ExportOperatorReportSavedExported()
        Dim arrival As New Date(2031, 5, 7, 22, 0, 0)
        ' Indicator 22, and the vessel row already carries a received number, so btVessel alone
        ' fills txRCVNo and no RCV lookup is needed.
        Dim company = Arrange("ZLSA02", 900202, "S302S", arrival, "22", "ZLRCV0000002")
        Dim f = App.OpenFromMenu(Of frmSOAMAN_ex)(App.Main.ShipAgentOperatorToolStripMenuItem1)
        OnSelectVessel(arrival, "S302S")
        UI.ClearMessages()
        UI.Run(Sub()
                   f.btVessel.PerformClick()
                   Assert.Equal("ZLRCV0000002", f.txRCVNo.Text)
                   FillLine(f, "ZL CONTAINER OPERATOR", "75")
                   f.btSave.PerformClick()
               End Sub)
        Assert.Contains("Update Success", UI.AllMessages())
        Dim refNo = UI.RunGet(Function() f.txRefNo.Text)
        ' The vessel's processing indicator is carried into the saved header.
        Assert.Equal("22", Scalar("Select processing_indicator From mman_edi Where reference_no = '" & refNo & "'"))
        Assert.Equal("1", Scalar("Select count(*) From mman_bl_edi Where reference_no = '" & refNo & "'"))

        Dim flat = FlatFile("mman_xml_file")
        UI.Run(Sub()
                   f.Button10.PerformClick()
                   f.btExport.PerformClick()
               End Sub)
        Dim lines = ReadFlat(flat)
        Assert.Equal(2, lines.Length)
        Assert.Equal(refNo, Trim(Mid(lines(0), 1, 13)))
        UI.ClearMessages()
        ' As with import, the XML export leaves no flat file behind.
        UI.Run(Sub() f.btXML.PerformClick())
        Assert.True(XmlFiles("SAOPER", refNo).Length > 0, UI.AllMessages())
        Assert.False(IO.File.Exists(flat))
        UI.Run(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub SaveAndExportRefuseMissingFieldsAndUnknownCodes()
        Dim arrival As New Date(2031, 5, 8, 10, 0, 0)
        Arrange("ZLSA03", 900203, "S303N", arrival, "23", "")
        Dim f = App.OpenFromMenu(Of frmSOAMAN)(App.Main.ShipAgentOperatorToolStripMenuItem)
        OnSelectVessel(arrival, "S303N")
        ' The vessel is loaded once, and every refusal case below reuses the same form.
        UI.Run(Sub() f.btVessel.PerformClick())
        ' Each required line field emptied in turn is refused; nothing is written.
        Dim cases As New Dictionary(Of String, Action) From {
            {"Container Operator", Sub() f.cbOperator.Text = ""},
            {"Gross Weight", Sub() f.txGross.Text = ""},
            {"Gross Unit", Sub() f.cbGUnit.Text = ""},
            {"No of Package", Sub() f.txPackage.Text = ""},
            {"Package Unit", Sub() f.cbPUnit.Text = ""},
            {"No of HBL", Sub() f.txNOHbl.Text = ""},
            {"No of Container", Sub() f.txNOCont.Text = ""}}
        ' Each case fills a complete line and then blanks one field, so the refusal message must
        ' name exactly that field.
        For Each c In cases
            UI.ClearMessages()
            UI.Run(Sub()
                       FillLine(f, "ZL CONTAINER OPERATOR", "10")
                       c.Value.Invoke()
                       f.btSave.PerformClick()
                   End Sub)
            Assert.Contains("กรุณาใส่ค่า " & c.Key & " ก่อน Add", UI.AllMessages())
        Next
        ' None of the refused saves wrote a header for this callsign.
        Assert.Equal("0", Scalar("Select count(*) From mman_edi Where callsign = 'ZLSA03'"))

        ' Units not in their master are refused when the field is left.
        UI.ClearMessages()
        UI.Run(Sub() TypeAndLeave(f.cbPUnit, "Q9"))
        Assert.Contains("ไม่พบ Package Unit นี้ในระบบ", UI.AllMessages())
        UI.ClearMessages()
        UI.Run(Sub()
                   ' After the refusal, the gross unit is set back to a known code so the field
                   ' does not keep the unknown one.
                   TypeAndLeave(f.cbGUnit, "LBR")
                   f.cbGUnit.Text = "KGM"
               End Sub)
        Assert.Contains("ไม่พบ Weight Unit นี้ในระบบ", UI.AllMessages())

        ' The same operator twice on one reference is refused.
        UI.ClearMessages()
        ' The first save is accepted. The second uses the same operator on the same reference, so
        ' it is refused as a duplicate tax ID.
        UI.Run(Sub()
                   FillLine(f, "ZL CONTAINER OPERATOR", "10")
                   f.btSave.PerformClick()
                   FillLine(f, "ZL CONTAINER OPERATOR", "20")
                   f.btSave.PerformClick()
               End Sub)
        Assert.Contains("Container Operator Tax ID ซ้ำ", UI.AllMessages())

        ' No received control number: the export is refused and leaves no file.
        Dim flat = FlatFile("mman_xml_file")
        UI.ClearMessages()
        UI.Run(Sub()
                   f.Button10.PerformClick()
                   f.btExport.PerformClick()
                   f.Close()
               End Sub)
        Assert.Contains("Receive Control No. ไม่บันทึกค่า", UI.AllMessages())
        Assert.False(IO.File.Exists(flat))
    End Sub
    ' Each form: a line whose operator is replaced takes the new operator's branch; a record whose
    ' arrival date is empty is still saved by Save Edit; a reference whose lines were all deleted
    ' is still copied; a record reopened with no arrival date shows why its load stopped.
    <Fact>
    Public Sub OperatorReplacedEditedWithNoArrivalDateAndCopiedWithoutLines()
        Dim arrival As New Date(2031, 5, 9, 10, 0, 0)
        ' The same steps run once on the import form and once on the export form. Each run has its
        ' own callsign, voyage and vessel row, so the two do not meet.
        For Each imp In {True, False}
            Dim cs = If(imp, "ZLSA04", "ZLSA05")
            Dim voy = If(imp, "S304N", "S305S")
            Arrange(cs, If(imp, 900204, 900205), voy, arrival, If(imp, "23", "22"), "ZLRCV0000004")
            ' f is typed as Form so that both form types fit, and every control is reached by name
            ' through c.
            Dim f As Form = If(imp, CType(App.OpenFromMenu(Of frmSOAMAN)(App.Main.ShipAgentOperatorToolStripMenuItem), Form),
                               App.OpenFromMenu(Of frmSOAMAN_ex)(App.Main.ShipAgentOperatorToolStripMenuItem1))
            Dim c = Function(name As String) UI.Field(Of Control)(f, name)
            OnSelectVessel(arrival, voy)
            UI.ClearMessages()
            UI.Run(Sub()
                       CType(c("btVessel"), Button).PerformClick()
                       FillLine(f, "ZL CONTAINER OPERATOR", "10")
                       CType(c("btSave"), Button).PerformClick()
                   End Sub)
            Assert.Contains("Update Success", UI.AllMessages())
            Dim refNo = UI.RunGet(Function() c("txRefNo").Text)
            Dim lineOf = "From mman_bl_edi Where reference_no = '" & refNo & "'"
            ' Branch 000004 is OPER's, as registered by Arrange.
            Assert.Equal("000004", Scalar("Select container_opt_branch " & lineOf))

            ' The line picked from the list, its operator replaced by the agent (branch 000003).
            UI.ClearMessages()
            ' Clicking the row loads the line into the fields. The operator is cleared, the agent
            ' is picked and LostFocus is raised, so Save updates that same line rather than adding
            ' one.
            UI.Run(Sub()
                       Dim lv = CType(c("lsSAOMAN"), ListView)
                       SelectRow(lv, 4, OPER_TAX)
                       Raise(lv, "Click")
                       c("cbOperator").Text = ""
                       PickFromList(CType(c("cbOperator"), ComboBox), "ZL SAOPER AGENT")
                       Raise(c("cbOperator"), "LostFocus")
                       CType(c("btSave"), Button).PerformClick()
                   End Sub)
            Assert.Contains("Update Success", UI.AllMessages())
            ' A single row still matches, and its tax ID and branch now both belong to the agent.
            Assert.Equal(AGENT_TAX & "|000003", Scalar("Select container_opt_tax_id + '|' + container_opt_branch " & lineOf))

            ' Edit H / Save Edit on the record after its arrival date was emptied.
            OnSelectData(refNo)
            UI.Run(Sub() CType(c("btEdit"), Button).PerformClick())
            App.Exec("Update mman_edi Set arrival_date = NULL Where reference_no = '" & refNo & "'")
            UI.ClearMessages()
            UI.Run(Sub()
                       CType(c("btEditH"), Button).PerformClick()
                       c("txRCVNo").Text = "ZLRCV0000005"
                       CType(c("btSEdit"), Button).PerformClick()
                   End Sub)
            Assert.Contains("Save Edit Success", UI.AllMessages())
            Assert.Equal("ZLRCV0000005", Scalar("Select received_ctrn_no From mman_edi Where reference_no = '" & refNo & "'"))

            ' Its only line deleted, the reference is copied as it stands.
            UI.ClearMessages()
            UI.Run(Sub()
                       SelectRow(CType(c("lsSAOMAN"), ListView), 4, AGENT_TAX)
                       CType(c("btDel"), Button).PerformClick()
                   End Sub)
            Assert.Equal("0", Scalar("Select count(*) " & lineOf))
            UI.ClearMessages()
            ' A header with no lines is still copied, and the form then shows the new reference.
            UI.Run(Sub() CType(c("btCopyRef"), Button).PerformClick())
            Assert.Contains("Completed", UI.AllMessages())
            Dim copyRef = Scalar("Select max(reference_no) From mman_edi Where callsign = '" & cs & "'")
            Assert.NotEqual(refNo, copyRef)
            Assert.Equal(copyRef, UI.RunGet(Function() c("txRefNo").Text))

            ' Reopened with Edit while its arrival date is empty: the load stops there and says so.
            App.Exec("Update mman_edi Set arrival_date = NULL Where reference_no = '" & refNo & "'")
            OnSelectData(refNo)
            UI.ClearMessages()
            UI.Run(Sub() CType(c("btEdit"), Button).PerformClick())
            Assert.Contains("'Date'", UI.AllMessages())
            UI.Run(Sub() f.Close())
        Next
    End Sub
End Class
