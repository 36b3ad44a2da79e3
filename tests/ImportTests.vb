Imports System.IO
Imports Xunit
Imports ZenneLin

' Job 17: Import File (frmImportData, menu "Import File"): CUSREP, SAOPER, MMAN and CLIS read from the
' flat text ("XML Layout"), EDI and XML layouts into the grids, CLIS workbooks through ConvertYMCLIS.exe,
' and Save storing the grids as a new document. The sample files are in tests/data.
Public Class ImportTests

    <Fact>
    Public Sub CusrepLayoutsFillTheGrids()
        Dim f = P10.OpenImport()
        P10.Import(f, 0, P10.Work("cusrep_flat.txt"), f.rbXML)
        Dim h = P10.Grid(f.dghead), d = P10.Grid(f.dgdetail)
        Assert.Equal("ZLP10A", h.Rows(0)(0))
        Assert.Equal("23", h.Rows(0)(1))
        Assert.Equal("P10 VOYAGER", h.Rows(0)(6))
        Assert.Equal({"P10V001", "THBKK", "2025-01-15 08:00:00", "B01", "SGSIN", "CNSHA"}, P10.Cols(d.Rows(0), 0, 6))
        Assert.Equal("1,500.500", d.Rows(0)(9))

        P10.Import(f, 0, P10.Work("cusrep_edi.txt"), f.rbEDI)
        d = P10.Grid(f.dgdetail)
        Assert.Equal("ZLP10A", P10.Grid(f.dghead).Rows(0)(0))
        Assert.Equal({"P10V002", "THBKK", "2025-01-16 14:30:00"}, P10.Cols(d.Rows(0), 0, 3))

        P10.Import(f, 0, P10.Work("cusrep.xml"), f.rbXMLFile)
        h = P10.Grid(f.dghead) : d = P10.Grid(f.dgdetail)
        Assert.Equal({"ZLP10A", "23", "0105551000011", "000000", "1", "11", "P10 VOYAGER"}, P10.Cols(h.Rows(0), 0, 7))
        Assert.Equal({"P10V001", "THBKK", "2025-01-15 08:00:00", "B01"}, P10.Cols(d.Rows(0), 0, 4))
        P10.Close(f)
    End Sub

    <Fact>
    Public Sub CusrepSaveStoresTheDocument()
        Dim f = P10.OpenImport()
        P10.Import(f, 0, P10.Work("cusrep_flat.txt"), f.rbXML)
        Dim sRef = P10.Save(f)
        Dim h = App.Query("Select * from cusrep_edi Where reference_no = '" & sRef & "'")
        Assert.Equal(1, h.Rows.Count)
        Assert.Equal({"ZLP10A", "P10V001", "23", "P10 VOYAGER", "THBKK", "0105551000011"}, P10.Cols(h.Rows(0), "callsign", "voyage", "processing_indicator", "vessel", "port_of_discharge", "shipagent_tax_id"))
        Dim d = App.Query("Select * from cusrep_det_edi Where reference_no = '" & sRef & "'")
        Assert.Equal(1, d.Rows.Count)
        Assert.Equal({"THBKK", "SGSIN", "CNSHA", "B01", "KGM", "N", "Y"}, P10.Cols(d.Rows(0), "port_of_discharge", "last_port", "next_port", "ad_no", "unit_of_wt", "flag_accept", "last_entry"))
        Assert.Equal(1500.5D, CDec(d.Rows(0)("gwt")))
        Assert.Equal(New DateTime(2025, 1, 15, 8, 0, 0), CDate(d.Rows(0)("arrival_date")))
        P10.Close(f)
    End Sub

    <Fact>
    Public Sub SaoperLayoutsFillTheGrids()
        Dim f = P10.OpenImport()
        P10.Import(f, 1, P10.Work("saoper_flat.txt"), f.rbXML)
        Dim h = P10.Grid(f.dghead), d = P10.Grid(f.dgdetail)
        Assert.Equal({"P10V001", "ZLP10A", "RCN0000001"}, P10.Cols(h.Rows(0), 0, 3))
        Assert.Equal("2025-01-15 00:00:00", h.Rows(0)(8))
        Assert.Equal({"0105551000022", "000000", "3", "4"}, P10.Cols(d.Rows(0), 0, 4))
        Assert.Equal("Y", d.Rows(0)(8))

        P10.Import(f, 1, P10.Work("saoper_edi.txt"), f.rbEDI)
        h = P10.Grid(f.dghead) : d = P10.Grid(f.dgdetail)
        Assert.Equal({"P10V003", "ZLP10A"}, P10.Cols(h.Rows(0), 0, 2))
        Assert.Equal("23", h.Rows(0)(3))
        Assert.Equal("0105551000022", d.Rows(0)(0))

        P10.Import(f, 1, P10.Work("saoper.xml"), f.rbXMLFile)
        h = P10.Grid(f.dghead) : d = P10.Grid(f.dgdetail)
        Assert.Equal({"P10V001", "ZLP10A", "RCN0000001"}, P10.Cols(h.Rows(0), 0, 3))
        Assert.Equal({"0105551000022", "000000", "3", "4"}, P10.Cols(d.Rows(0), 0, 4))
        P10.Close(f)
    End Sub

    ' A flat file of the report's header alone (no operator line yet): once it is read, the connection of its
    ' port lookup is closed (issue 45).
    <Fact>
    Public Sub SaoperHeaderAloneLeavesNoConnectionOpen()
        Dim f = P10.OpenImport()
        Dim sFile = P10.Work("saoper_flat.txt")
        P10.WriteLines(sFile, File.ReadAllLines(sFile, P10.Thai).Take(1))
        P10.Import(f, 1, sFile, f.rbXML)
        Assert.Equal("THBKK", P10.Grid(f.dghead).Rows(0)(9))
        Assert.Equal(ConnectionState.Closed, UI.RunGet(Function() modGParam.SqlConn.State))
        P10.Close(f)
    End Sub

    <Fact>
    Public Sub SaoperSaveStoresTheDocument()
        Dim f = P10.OpenImport()
        P10.Import(f, 1, P10.Work("saoper_flat.txt"), f.rbXML)
        ' The flat file has no processing indicator: it is chosen in the header grid.
        P10.SetCell(f.dghead, "col4", "23")
        Dim sRef = P10.Save(f)
        Dim h = App.Query("Select * from mman_edi Where reference_no = '" & sRef & "'")
        Assert.Equal({"P10V001", "ZLP10A", "23", "THBKK", "RCN0000001", "P10AGENT"}, P10.Cols(h.Rows(0), "voyage", "callsign", "processing_indicator", "port_of_discharge", "received_ctrn_no", "shipagent_code"))
        Dim d = App.Query("Select * from mman_bl_edi Where reference_no = '" & sRef & "'")
        Assert.Equal(1, d.Rows.Count)
        Assert.Equal({"0105551000022", "P10OPR", "KGM", "PK", "N", "Y"}, P10.Cols(d.Rows(0), "container_opt_tax_id", "agent_code", "wt_unit", "pkg_unit", "label_status", "last_entry"))
        Assert.Equal(1500.5D, CDec(d.Rows(0)("gwt")))
        P10.Close(f)
    End Sub

    <Fact>
    Public Sub MmanLayoutsFillTheGrids()
        Dim f = P10.OpenImport()
        P10.Import(f, 2, P10.Work("mman_flat.txt"), f.rbXML)
        Dim h = P10.Grid(f.dghead), d = P10.Grid(f.dgdetail), s = P10.Grid(f.dgsdetail)
        Assert.Equal({"P10V001", "ZLP10A", "RCN0000001"}, P10.Cols(h.Rows(0), 0, 3))
        Assert.Equal({"P10BL0001", "1,500.500"}, P10.Cols(d.Rows(0), 0, 2))
        Assert.Equal({"SGSIN", "THBKK", "THBKK", "2801", "P10 SHIPPER LTD"}, P10.Cols(d.Rows(0), 7, 12))
        Assert.Equal("MACHINE PARTS", d.Rows(0)(49))
        Assert.Equal(2, s.Rows.Count)
        Assert.Equal("P10BL0001", s.Rows(1)(7))

        P10.Import(f, 2, P10.Work("mman_edi.txt"), f.rbEDI)
        h = P10.Grid(f.dghead) : d = P10.Grid(f.dgdetail) : s = P10.Grid(f.dgsdetail)
        Assert.Equal({"P10V004", "ZLP10A"}, P10.Cols(h.Rows(0), 0, 2))
        Assert.Equal({"0105551000011", "000000", "0105551000022"}, P10.Cols(h.Rows(0), 4, 7))
        Assert.Equal("P10BL0004", d.Rows(0)(0))
        Assert.Equal("MACHINE PARTS", d.Rows(0)(48))
        Assert.Equal("P10U1234567", Trim(s.Rows(0)(0)))

        P10.Import(f, 2, P10.Work("mman.xml"), f.rbXMLFile)
        h = P10.Grid(f.dghead) : d = P10.Grid(f.dgdetail) : s = P10.Grid(f.dgsdetail)
        Assert.Equal({"P10V001", "ZLP10A", "RCN0000001"}, P10.Cols(h.Rows(0), 0, 3))
        Assert.Equal({"SGSIN", "THBKK", "THBKK", "2801", "P10 SHIPPER LTD"}, P10.Cols(d.Rows(0), 7, 12))
        Assert.Equal({"P10U7654321", "F"}, P10.Cols(s.Rows(1), 0, 2))
        P10.Close(f)
    End Sub

    <Fact>
    Public Sub MmanSaveStoresBillsContainersAndFreight()
        Dim f = P10.OpenImport()
        P10.Import(f, 2, P10.Work("mman_flat.txt"), f.rbXML)
        P10.SetCell(f.dghead, "col4", "23")
        Dim sRef = P10.Save(f)
        Dim h = App.Query("Select * from hman_edi Where reference_no = '" & sRef & "'")
        Assert.Equal({"P10V001", "ZLP10A", "23", "0105551000022", "0105551000011", "P10AGENT"}, P10.Cols(h.Rows(0), "voyage", "callsign", "processing_indicator", "container_opt_tax_id", "company_tax_no", "shipagent_code"))
        Dim b = App.Query("Select * from hman_bl_edi Where reference_no = '" & sRef & "'")
        Assert.Equal(1, b.Rows.Count)
        Assert.Equal({"P10BL0001", "SGSIN", "THBKK", "2801", "P10 SHIPPER LTD", "P10 CONSIGNEE CO", "MACHINE PARTS", "N"}, P10.Cols(b.Rows(0), "bl_no", "pol", "port_of_discharge", "shed_no", "shipper_detail", "cnee_detail", "goods_desc", "label_status"))
        Assert.Equal(1500.5D, CDec(b.Rows(0)("gwt")))
        Dim c = App.Query("Select * from hman_cont_det Where reference_no = '" & sRef & "' Order By item_no")
        Assert.Equal(2, c.Rows.Count)
        Assert.Equal({"P10U1234567", "P10BL0001", "F"}, P10.Cols(c.Rows(0), "container_no", "bl_no", "container_status"))
        Dim fr = App.Query("Select * from hman_freight_det Where reference_no = '" & sRef & "'")
        Assert.Equal(1000D, CDec(fr.Rows(0)("total_freight")))
        Assert.Equal("USD", fr.Rows(0)("currency_total_freight"))
        P10.Close(f)
    End Sub

    <Fact>
    Public Sub ClisLayoutsFillTheGrids()
        Dim f = P10.OpenImport()
        P10.Import(f, 3, P10.Work("clis_flat.txt"), f.rbXML)
        Dim h = P10.Grid(f.dghead), d = P10.Grid(f.dgdetail), s = P10.Grid(f.dgsdetail)
        Assert.Equal({"P10V001", "ZLP10A", "RCN0000001", "23"}, P10.Cols(h.Rows(0), 0, 4))
        Assert.Equal(2, d.Rows.Count)
        Assert.Equal({"P10U1234567", "0105551000022", "000000", "SGSIN", "SGSIN", "THBKK"}, P10.Cols(d.Rows(0), 0, 6))
        Assert.Equal("22G1", d.Rows(0)(13))
        Assert.Equal({"1", "FLAT RACK"}, P10.Cols(s.Rows(0), 0, 2))
        Assert.Equal("P10U1234567", s.Rows(0)(4))

        P10.Import(f, 3, P10.Work("clis_edi.txt"), f.rbEDI)
        h = P10.Grid(f.dghead) : d = P10.Grid(f.dgdetail)
        Assert.Equal({"P10V005", "ZLP10A", "", "23", "0105551000011"}, P10.Cols(h.Rows(0), 0, 5))
        Assert.Equal(2, d.Rows.Count)
        Assert.Equal({"P10U7654321", "0105551000022"}, P10.Cols(d.Rows(1), 0, 2))

        P10.Import(f, 3, P10.Work("clis.xml"), f.rbXMLFile)
        h = P10.Grid(f.dghead) : d = P10.Grid(f.dgdetail)
        Assert.Equal({"P10V001", "ZLP10A", "RCN0000001"}, P10.Cols(h.Rows(0), 0, 3))
        Assert.Equal(2, d.Rows.Count)
        Assert.Equal("P10U7654321", d.Rows(1)(0))
        P10.Close(f)
    End Sub

    ' The workbook goes through ConvertYMCLIS.exe, started from the exe folder; the grids read the .TXT
    ' it writes beside the workbook, and Save stores containers and racks.
    <Fact>
    Public Sub ClisWorkbookIsConvertedAndSaved()
        Dim f = P10.OpenImport()
        Dim sBook = P10.Work("clis.xlsx")
        P10.Import(f, 3, sBook, f.rbXML)
        Assert.Equal(Path.ChangeExtension(sBook, ".TXT"), UI.RunGet(Function() f.txPathSource.Text))
        Assert.True(File.Exists(Path.ChangeExtension(sBook, ".TXT")))
        Dim h = P10.Grid(f.dghead), d = P10.Grid(f.dgdetail)
        Assert.Equal({"P10V006", "ZLP10A", "RCN0000001", "23"}, P10.Cols(h.Rows(0), 0, 4))
        Assert.Equal({"P10U1111111", "P10U2222222"}, {d.Rows(0)(0), d.Rows(1)(0)})
        Assert.Equal({"45G1", "F"}, {d.Rows(1)(13), d.Rows(1)(15)})
        Assert.Equal("12,000.500", d.Rows(0)(28))

        ' The arrival date is not in the file: it is typed into the header grid.
        P10.SetCell(f.dghead, "col7", "2025-01-21 00:00:00")
        Dim sRef = P10.Save(f)
        Dim hd = App.Query("Select * from baplie_edi Where reference_no = '" & sRef & "'")
        Assert.Equal({"P10V006", "ZLP10A", "23", "0105551000011"}, P10.Cols(hd.Rows(0), "voyage", "callsign", "processing_indicator", "shipagent_tax_id"))
        Dim c = App.Query("Select * from baplie_bl_edi Where reference_no = '" & sRef & "' Order By seq_no")
        Assert.Equal(2, c.Rows.Count)
        Assert.Equal({"P10U2222222", "THBKK", "45G1", "SEAL002", "TEXTILES", "HANDLE WITH CARE", "Y", "N"}, P10.Cols(c.Rows(1), "container_no", "pod", "container_sizetype", "seal_no", "commodity_name", "freetext_remark", "last_entry", "label_status"))
        Assert.Equal(8000D, CDec(c.Rows(1)("gwt")))
        P10.Close(f)
    End Sub

    <Fact>
    Public Sub ClisFlatSaveStoresRacks()
        Dim f = P10.OpenImport()
        P10.Import(f, 3, P10.Work("clis_flat.txt"), f.rbXML)
        P10.SetCell(f.dghead, "col7", "2025-01-15 00:00:00")
        Dim sRef = P10.Save(f)
        Dim r = App.Query("Select * from baplie_rack_det Where reference_no = '" & sRef & "'")
        Assert.Equal(1, r.Rows.Count)
        Assert.Equal({"P10U1234567", "1", "FLAT RACK"}, P10.Cols(r.Rows(0), "container_no", "rack_no", "rack_description"))
        Assert.Equal(2000D, CDec(r.Rows(0)("container_wt")))
        P10.Close(f)
    End Sub

    ' CUSREP XML with two ports: the header keeps Net as nrt and Gross as grt, and each port row its
    ' own date, berth and weight (issue 19, items 1 and 2).
    <Fact>
    Public Sub CusrepXmlSaveKeepsTonnageAndEachPortsOwnValues()
        Dim f = P10.OpenImport()
        P10.Import(f, 0, P10.Work("cusrep_ports.xml"), f.rbXMLFile)
        Dim sRef = P10.Save(f)
        Dim h = App.Query("Select * from cusrep_edi Where reference_no = '" & sRef & "'")
        Assert.Equal({500D, 1200D}, {CDec(h.Rows(0)("nrt")), CDec(h.Rows(0)("grt"))})
        Dim d = App.Query("Select * from cusrep_det_edi Where reference_no = '" & sRef & "' Order By seq_no")
        Assert.Equal(2, d.Rows.Count)
        Assert.Equal({"THBKK", "B01", "THLCH", "B02"}, {d.Rows(0)("port_of_discharge"), d.Rows(0)("ad_no"), d.Rows(1)("port_of_discharge"), d.Rows(1)("ad_no")})
        Assert.Equal(New DateTime(2025, 1, 15, 8, 0, 0), CDate(d.Rows(0)("arrival_date")))
        Assert.Equal(New DateTime(2025, 1, 17, 10, 30, 0), CDate(d.Rows(1)("arrival_date")))
        Assert.Equal({1500.5D, 700.25D}, {CDec(d.Rows(0)("gwt")), CDec(d.Rows(1)("gwt"))})
        P10.Close(f)
    End Sub

    ' SAOPER Save keeps the company's and the ship agent's branches of the header grid (item 5).
    <Fact>
    Public Sub SaoperSaveKeepsTheBranches()
        Dim f = P10.OpenImport()
        Dim sFile = P10.Work("saoper_flat.txt")
        Dim aLine = File.ReadAllLines(sFile, P10.Thai)
        aLine(0) = P10.Overlay(P10.Overlay(aLine(0), 48, "000005"), 71, "000006")
        P10.WriteLines(sFile, aLine)
        P10.Import(f, 1, sFile, f.rbXML)
        P10.SetCell(f.dghead, "col4", "23")
        Dim sRef = P10.Save(f)
        Dim h = App.Query("Select * from mman_edi Where reference_no = '" & sRef & "'")
        Assert.Equal({"0105551000011", "000005", "0105551000011", "000006"}, P10.Cols(h.Rows(0), "company_tax_no", "company_branch", "shipagent_tax_id", "shipagent_branch"))
        P10.Close(f)
    End Sub

    ' MMAN flat: weight and measurement keep their three decimals (item 4).
    <Fact>
    Public Sub MmanFlatSaveKeepsThreeDecimals()
        Dim f = P10.OpenImport()
        Dim sFile = P10.Work("mman_flat.txt")
        Dim aLine = File.ReadAllLines(sFile, P10.Thai)
        aLine(1) = P10.Overlay(P10.Overlay(aLine(1), 3254, "00000025750"), 3278, "00000012345")
        P10.WriteLines(sFile, aLine)
        P10.Import(f, 2, sFile, f.rbXML)
        P10.SetCell(f.dghead, "col4", "23")
        Dim sRef = P10.Save(f)
        Dim b = App.Query("Select * from hman_bl_edi Where reference_no = '" & sRef & "'")
        Assert.Equal({25.75D, 12.345D}, {CDec(b.Rows(0)("gwt")), CDec(b.Rows(0)("measurement"))})
        P10.Close(f)
    End Sub

    ' MMAN XML: the ship agent is stored by its code, not its tax number, and each B/L's
    ' container_opt_branch, where the form reads it, holds the transhipment applicant's country (issue 25).
    <Fact>
    Public Sub MmanXmlSaveStoresAgentCodeAndApplicantCountry()
        Dim f = P10.OpenImport()
        Dim sFile = P10.Work("mman.xml")
        File.WriteAllText(sFile, File.ReadAllText(sFile).Replace("<TotalGrossWeightInfo>", "<TranshipmentApplicantInfo><Name>P10 APPLICANT</Name><CountryCode>SG</CountryCode></TranshipmentApplicantInfo><TotalGrossWeightInfo>"))
        P10.Import(f, 2, sFile, f.rbXMLFile)
        P10.SetCell(f.dghead, "col4", "23")
        Dim sRef = P10.Save(f)
        Dim h = App.Query("Select * from hman_edi Where reference_no = '" & sRef & "'")
        Dim b = App.Query("Select * from hman_bl_edi Where reference_no = '" & sRef & "'")
        Dim c = App.Query("Select * from hman_cont_det Where reference_no = '" & sRef & "'")
        Assert.Equal({"P10AGENT", "SG", "P10AGENT"}, {P10.Cols(h.Rows(0), "shipagent_code")(0), P10.Cols(b.Rows(0), "container_opt_branch")(0), P10.Cols(c.Rows(0), "shipagent_code")(0)})
        P10.Close(f)
    End Sub

    ' CLIS XML: the racks are saved under their container, as from the flat file (item 3).
    <Fact>
    Public Sub ClisXmlSaveStoresRacksUnderTheirContainer()
        Dim f = P10.OpenImport()
        P10.Import(f, 3, P10.Work("clis.xml"), f.rbXMLFile)
        P10.SetCell(f.dghead, "col7", "2025-01-15 00:00:00")
        Dim sRef = P10.Save(f)
        Dim r = App.Query("Select * from baplie_rack_det Where reference_no = '" & sRef & "'")
        Assert.Equal(1, r.Rows.Count)
        Assert.Equal({"P10U1234567", "1", "FLAT RACK"}, P10.Cols(r.Rows(0), "container_no", "rack_no", "rack_description"))
        P10.Close(f)
    End Sub

    ' Files that fit no layout of the chosen type are refused with the form's message and leave the grids
    ' empty; Save with nothing imported stores nothing.
    <Fact>
    Public Sub FilesOfAnotherLayoutAreRefused()
        Dim f = P10.OpenImport()
        UI.ClearMessages()
        P10.Import(f, 0, P10.Work("saoper_flat.txt"), f.rbXML)
        Assert.Contains("Import File Not Match in Layout !!!", UI.AllMessages())
        Assert.Equal(0, UI.RunGet(Function() f.dghead.Columns.Count))

        UI.ClearMessages()
        P10.Import(f, 0, P10.Work("mman.xml"), f.rbXMLFile)
        Assert.Contains("Import File Not Match in XML Layout !!!", UI.AllMessages())
        Assert.Equal(0, UI.RunGet(Function() f.dghead.Columns.Count))

        UI.ClearMessages()
        Dim nBefore = App.Query("Select * from cusrep_edi").Rows.Count
        UI.Run(Sub() f.btSave.PerformClick())
        Assert.Contains("No Data Import For Save", UI.AllMessages())
        Assert.Equal(nBefore, App.Query("Select * from cusrep_edi").Rows.Count)
        P10.Close(f)
    End Sub

    ' A callsign missing from the callsign master is reported and left blank; the import goes on.
    <Fact>
    Public Sub UnknownCallsignIsReportedAndLeftBlank()
        Dim f = P10.OpenImport()
        Dim sFile = P10.Work("cusrep_flat.txt")
        Dim aLine = File.ReadAllLines(sFile, P10.Thai)
        aLine(0) = P10.Overlay(aLine(0), 42, "ZLP10NONE".PadRight(35))
        P10.WriteLines(sFile, aLine)
        UI.ClearMessages()
        P10.Import(f, 0, sFile, f.rbXML)
        Assert.Contains("Callsign ไม่มีอยู่ใน Master Callsign", UI.AllMessages())
        Assert.Equal("", P10.Grid(f.dghead).Rows(0)(0))
        Assert.Equal("P10V001", P10.Grid(f.dgdetail).Rows(0)(0))
        P10.Close(f)
    End Sub

    ' MMAN EDI: every bill reaches the detail grid, whether or not an H10 closes it and whether the file
    ' ends with a line break, and a file with LF-only line breaks reads as one with CR LF (issue 37).
    <Fact>
    Public Sub MmanEdiKeepsEveryBill()
        Dim f = P10.OpenImport()
        Dim sFile = P10.Work("mman_edi.txt")
        Dim a = File.ReadAllLines(sFile, P10.Thai)
        ' The sample's bill with its container after H10, then a second bill with no H10.
        Dim aLine = {a(0), a(1), a(2), a(3), a(4), a(5), a(6), a(7), a(9), a(8), P10.Overlay(a(2), 4, "P10BL0005"), a(6), a(8)}
        For Each sBreak In {vbCrLf, vbLf}
            File.WriteAllText(sFile, String.Join(sBreak, aLine), P10.Thai)
            P10.Import(f, 2, sFile, f.rbEDI)
            Dim d = P10.Grid(f.dgdetail)
            Assert.Equal({"P10BL0004", "P10BL0005"}, d.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray())
            Assert.Equal("MACHINE PARTS", d.Rows(0)(48))
            Assert.Equal(2, P10.Grid(f.dgsdetail).Rows.Count)
            Assert.Equal("2 BL No.(s)", UI.RunGet(Function() f.lbDet.Text))
        Next
        P10.Close(f)
    End Sub

    ' SAOPER flat and EDI and MMAN flat: a file with LF-only line breaks fills the grids as the same file
    ' with CR LF does (issue 37).
    <Fact>
    Public Sub LfOnlyFilesReadAsCrLf()
        Dim f = P10.OpenImport()
        For Each t In {Tuple.Create(1, "saoper_flat.txt", f.rbXML), Tuple.Create(1, "saoper_edi.txt", f.rbEDI), Tuple.Create(2, "mman_flat.txt", f.rbXML)}
            ' MMAN fills the container grid too.
            Dim aGrid = If(t.Item1 = 2, {f.dghead, f.dgdetail, f.dgsdetail}, {f.dghead, f.dgdetail})
            Dim sFile = P10.Work(t.Item2)
            P10.Import(f, t.Item1, sFile, t.Item3)
            Dim aWant = aGrid.Select(Function(g) P10.Grid(g)).ToArray()
            File.WriteAllText(sFile, File.ReadAllText(sFile, P10.Thai).Replace(vbCrLf, vbLf), P10.Thai)
            P10.Import(f, t.Item1, sFile, t.Item3)
            For i = 0 To aGrid.Length - 1
                Assert.True(aWant(i).Rows.Count > 0, t.Item2)
                Assert.Equal(aWant(i).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray(),
                             P10.Grid(aGrid(i)).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray())
            Next
        Next
        P10.Close(f)
    End Sub

    ' CLIS flat: a container whose ship agent tax id is blank is read with the tax id left blank (issue 37).
    <Fact>
    Public Sub ClisFlatTakesABlankAgentTaxId()
        Dim f = P10.OpenImport()
        Dim sFile = P10.Work("clis_flat.txt")
        Dim aLine = File.ReadAllLines(sFile, P10.Thai)
        aLine(1) = P10.Overlay(aLine(1), 18, Space(17))
        P10.WriteLines(sFile, aLine)
        P10.Import(f, 3, sFile, f.rbXML)
        Dim d = P10.Grid(f.dgdetail)
        Assert.Equal(2, d.Rows.Count)
        Assert.Equal({"P10U1234567", ""}, P10.Cols(d.Rows(0), 0, 2))
        Assert.Equal("0105551000022", d.Rows(1)(1))
        Assert.Equal(0, App.Query("Select * from shipagent Where tax_id = ''").Rows.Count)
        P10.Close(f)
    End Sub

    ' CUSREP flat, 97-character detail line: the product type is its own 3 characters, without the weight
    ' type and check behind it (issue 37).
    <Fact>
    Public Sub CusrepShortDetailLineKeepsItsProductType()
        Dim f = P10.OpenImport()
        Dim sFile = P10.Work("cusrep_flat.txt")
        Dim aLine = File.ReadAllLines(sFile, P10.Thai)
        Dim sDetail = P10.Overlay(P10.Overlay(Space(97), 14, "THBKKP10V001"), 36, "20250115080000")
        aLine(1) = P10.Overlay(sDetail, 81, "00001500500GEN02Y")
        P10.WriteLines(sFile, aLine)
        P10.Import(f, 0, sFile, f.rbXML)
        Dim d = P10.Grid(f.dgdetail)
        Assert.Equal({"P10V001", "THBKK", "2025-01-15 08:00:00"}, P10.Cols(d.Rows(0), 0, 3))
        Assert.Equal({"GEN", "02", "Y"}, P10.Cols(d.Rows(0), 10, 13))
        P10.Close(f)
    End Sub

    ' Cls_ImportData.ImportCUSREP, a 101-character detail line: the row holds every field in field order,
    ' not the size alone (issue 43).
    <Fact>
    Public Sub CusrepDetailLineRowHoldsEveryField()
        Dim sLine = "THBKKP10V001          2025011508:00:0020250116ADNO0001SGSINCNSHAB01  0001000020000030" & "00001500500GENNY"
        Assert.Equal(101, sLine.Length)
        Dim aCell = New Cls_ImportData().ImportCUSREP(sLine).Cells.Cast(Of DataGridViewCell)().Select(Function(c) CStr(c.Value)).ToArray()
        Assert.Equal({"THBKK", "P10V001", "2025-01-15", "08:00:00", "2025-01-16", "ADNO0001", "SGSIN", "CNSHA", "B01", "00010", "00020", "000030", "00001500.500", "GEN", "N", "Y"}, aCell)
    End Sub

    ' MMAN flat, a bill in the 3514-character layout whose amounts are blank: they stay blank, and the unit is
    ' the one after the quantity (issue 37).
    <Fact>
    Public Sub MmanFlatReadsABillWithBlankAmounts()
        Dim f = P10.OpenImport()
        Dim sFile = P10.Work("mman_flat.txt")
        Dim aLine = File.ReadAllLines(sFile, P10.Thai)
        P10.WriteLines(sFile, {aLine(0), P10.Overlay(P10.Overlay(Space(3514), 14, "P10BL0009"), 2330, "00000010PK")})
        P10.Import(f, 2, sFile, f.rbXML)
        Dim d = P10.Grid(f.dgdetail)
        Assert.Equal({"P10BL0009", "", "", "", "", "00000010", "PK"}, P10.Cols(d.Rows(0), 0, 7))
        Assert.Equal({"", ""}, P10.Cols(d.Rows(0), 54, 56))
        P10.Close(f)
    End Sub

    ' XML layout of a document written on one line after its declaration line (with a byte order mark): the
    ' grids are filled as from the same document on many lines (issue 37).
    <Fact>
    Public Sub XmlDocumentOnOneLineFillsTheGrids()
        Dim f = P10.OpenImport()
        P10.Import(f, 1, P10.Work("saoper.xml"), f.rbXMLFile)
        Dim aWant = {P10.Grid(f.dghead), P10.Grid(f.dgdetail)}
        Dim sFile = P10.Work("saoper.xml")
        Dim aLine = File.ReadAllLines(sFile)
        File.WriteAllText(sFile, aLine(0) & vbCrLf & String.Join("", aLine.Skip(1).Select(Function(s) Trim(s))) & vbCrLf, Text.Encoding.UTF8)
        P10.Import(f, 1, sFile, f.rbXMLFile)
        Dim aGot = {P10.Grid(f.dghead), P10.Grid(f.dgdetail)}
        For i = 0 To 1
            Assert.True(aWant(i).Rows.Count > 0)
            Assert.Equal(aWant(i).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray(),
                         aGot(i).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray())
        Next
        P10.Close(f)
    End Sub

End Class

' Shared steps and data of the import and send/receive tests (issue 10).
Friend Module P10
    Public ReadOnly Thai As Text.Encoding = Text.Encoding.GetEncoding(874)
    Private arranged As Boolean = False
    Private n As Integer = 0

    ' The masters the sample files name: callsign ZLP10A, ship agent P10AGENT, container operator P10OPR, ports.
    Public Sub Arrange()
        If arranged Then Return
        App.Start()
        If App.Query("Select * from callsign Where callsign = 'ZLP10A'").Rows.Count = 0 Then
            App.Exec("Insert Into callsign(callsign, vessel, shipagent_code, type_transport, nationality, dwt, nrt, grt) values ('ZLP10A', 'P10 VOYAGER', 'P10AGENT', '11', 'TH', '2000', '500', '1200')")
        End If
        If App.Query("Select * from shipagent Where shipagent_code = 'P10AGENT'").Rows.Count = 0 Then
            App.Exec("Insert Into shipagent(shipagent_code, shipagent_name, tax_id, company_tax_id, shipagent_branch) values ('P10AGENT', 'P10 AGENT CO', '0105551000011', '0105551000011', '000000')")
            App.Exec("Insert Into shipagent(shipagent_code, shipagent_name, tax_id, company_tax_id, shipagent_branch) values ('P10OPR', 'P10 OPERATOR CO', '0105551000022', '0105551000022', '000000')")
        End If
        For Each sPort In {"THBKK", "SGSIN", "CNSHA"}
            If App.Query("Select * from port Where port_code = '" & sPort & "'").Rows.Count = 0 Then
                App.Exec("Insert Into port(port_code, country_code, port_name) values ('" & sPort & "', '" & Left(sPort, 2) & "', '" & sPort & "')")
            End If
        Next
        arranged = True
    End Sub

    ' A sample file of tests/data copied into a folder of its own, as the import may rewrite it.
    Public Function Work(ByVal sName As String) As String
        n += 1
        Dim sDir = Path.Combine(UI.AppDir, "p10work", n.ToString)
        Directory.CreateDirectory(sDir)
        Dim sFile = Path.Combine(sDir, sName)
        File.Copy(Path.GetFullPath(Path.Combine(UI.AppDir, "..", "..", "..", "data", sName)), sFile, True)
        Return sFile
    End Function

    Public Function OpenImport() As frmImportData
        Arrange()
        Return App.OpenFromMenu(Of frmImportData)(App.Main.ViewMenu)
    End Function

    ' What a person does: pick the document type, give the file, Import, pick the layout, OK.
    Public Sub Import(ByVal f As frmImportData, ByVal iDoc As Integer, ByVal sFile As String, ByVal rbLayout As RadioButton)
        UI.Run(Sub()
                   App.Pick(f.cbDoctype, iDoc)
                   f.txPathSource.Text = sFile
                   f.btImport.PerformClick()
                   rbLayout.Checked = True
                   f.btLayout.PerformClick()
               End Sub)
    End Sub

    Public Function Save(ByVal f As frmImportData) As String
        UI.ClearMessages()
        UI.Run(Sub() f.btSave.PerformClick())
        Dim sRef = UI.RunGet(Function() f.lbRefno.Text)
        Assert.True(sRef.Length = 13, "no reference after Save: " & UI.AllMessages())
        Assert.Equal(sRef, modGParam.sReferenceNo)
        Assert.Contains("Data Save To Reference No. : " & sRef, UI.AllMessages())
        Return sRef
    End Function

    ' The table a grid shows, copied on the UI thread.
    Public Function Grid(ByVal g As DataGridView) As DataTable
        Return UI.RunGet(Function() CType(g.DataSource, DataTable).Copy())
    End Function

    ' Types into the cell of the first row bound to column sCol (col1, col2, ...).
    Public Sub SetCell(ByVal g As DataGridView, ByVal sCol As String, ByVal sValue As String)
        UI.Run(Sub()
                   For Each c As DataGridViewColumn In g.Columns
                       If c.DataPropertyName = sCol Then
                           g.Rows(0).Cells(c.Index).Value = sValue
                           Exit For
                       End If
                   Next
                   g.EndEdit()
               End Sub)
    End Sub

    Public Function Cols(ByVal r As DataRow, ByVal iFrom As Integer, ByVal iTo As Integer) As String()
        Dim a As New List(Of String)
        For i = iFrom To iTo - 1
            a.Add(Trim(r(i).ToString))
        Next
        Return a.ToArray()
    End Function

    Public Function Cols(ByVal r As DataRow, ByVal ParamArray aName() As String) As String()
        Return aName.Select(Function(s) Trim(r(s).ToString)).ToArray()
    End Function

    ' Writes fixed-width records as the program's files hold them: code page 874, CR LF after each.
    Public Sub WriteLines(ByVal sFile As String, ByVal aLine As IEnumerable(Of String))
        File.WriteAllText(sFile, String.Join(vbCrLf, aLine) & vbCrLf, Thai)
    End Sub

    Public Function Overlay(ByVal sLine As String, ByVal iPos As Integer, ByVal sText As String) As String
        Return sLine.Substring(0, iPos - 1) & sText & sLine.Substring(iPos - 1 + sText.Length)
    End Function

    Public Sub Close(ByVal f As Form)
        UI.Run(Sub() f.Close())
    End Sub
End Module
