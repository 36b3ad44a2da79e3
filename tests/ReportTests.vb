Imports System.Reflection
Imports CrystalDecisions.CrystalReports.Engine
Imports NPOI.HSSF.UserModel
Imports ZenneLin

' Job 19: the report forms. Each test enters a document with App.Exec, opens the report form the way
' the program does (the document form's Print button sets sReferenceNo and the like and shows the
' form; the MainMenu items make the form an MDI child), clicks its preview button and reads the rows
' the form handed to the report shown in the viewer.
Public Class ReportTests
    ''' <summary>
    ''' Shared across every test in the class. Masters sets it before running its inserts, so the
    ''' master rows go in at most once per test run, however many arranging helpers call Masters.
    ''' </summary>
    Private Shared mastersDone As Boolean

    ' ---- arranging ---------------------------------------------------------------------------------

    ' Master rows every report looks its codes up in (once per run).
    Private Shared Sub Masters()
        ' App.Start runs on every call, before the flag is checked. Every test that arranges data
        ' through Masters therefore gets the application started, even when the master rows
        ' already exist.
        App.Start()
        If mastersDone Then Return
        mastersDone = True
        ' Later assertions read these codes back as names. Ship agent RPSA1's company tax id
        ' RPCOM1 and RPSA2's tax id RPTAX2 are the keys the documents carry. Status seq R81/R82
        ' are what baplie rows point to, and R82's description MTY is the text the inward status
        ' filter picks. R5G1 names the high cube type, CarType R1 + 01 is the TGDS car type R101,
        ' and tariff 84713000/000 gives the unit C62.
        For Each stmt In {
            "INSERT INTO callsign (callsign, vessel) VALUES ('RPCS1', 'RPT VESSEL ONE')",
            "INSERT INTO port (port_code, country_code, port_name) VALUES ('RPPOL', 'QZ', 'RPT LOAD PORT')",
            "INSERT INTO port (port_code, country_code, port_name) VALUES ('RPPOD', 'QZ', 'RPT DISCHARGE PORT')",
            "INSERT INTO port (port_code, country_code, port_name) VALUES ('RPDEL', 'QZ', 'RPT DELIVERY PLACE')",
            "INSERT INTO port (port_code, country_code, port_name) VALUES ('RPREC', 'QZ', 'RPT RECEIPT PLACE')",
            "INSERT INTO customer (cust_code, cust_type, cust_name, cust_address, district, sub_province, province, post_code, cust_country) " &
                "VALUES ('RPCU1', 'C', 'RPT CONSIGNEE', '12 RPT ROAD', 'RPT DISTRICT', 'RPT SUBPROVINCE', 'RPT PROVINCE', '10110', 'TH')",
            "INSERT INTO shipagent (shipagent_code, shipagent_name, tax_id, company_tax_id) VALUES ('RPSA1', 'RPT SHIP AGENT', 'RPTAX1', 'RPCOM1')",
            "INSERT INTO shipagent (shipagent_code, shipagent_name, tax_id, company_tax_id) VALUES ('RPSA2', 'RPT CONTAINER OPERATOR', 'RPTAX2', 'RPCOM2')",
            "INSERT INTO port_lodgement (lodgement_code, lodgement_name) VALUES ('RS01', 'RPT SHED ONE')",
            "INSERT INTO port_lodgement (lodgement_code, lodgement_name) VALUES ('RS02', 'RPT SHED TWO')",
            "INSERT INTO container_material (material_code, material_name) VALUES ('Q', 'RPT STEEL')",
            "INSERT INTO container_type (CONTAINER_TYPE_CODE, CONTAINER_TYPE_DESC) VALUES ('RQ', 'RPT DRY')",
            "INSERT INTO container_status (STATUS, STATUS_DESC, seq_no) VALUES ('RPF', 'RPT FULL', 'R81')",
            "INSERT INTO container_status (STATUS, STATUS_DESC, seq_no) VALUES ('RPM', 'MTY', 'R82')",
            "INSERT INTO tblContainerTypeCustomsRelease (ConSizeType, ContainerType) VALUES ('R5G1', 'RPT HIGH CUBE')",
            "INSERT INTO country (country_code, country_name) VALUES ('QZ', 'RPT ORIGIN LAND')",
            "INSERT INTO country (country_code, country_name) VALUES ('QY', 'RPT DESTINATION LAND')",
            "INSERT INTO REFTRS (TAR_CL, TAR_ST, ENGDESCR, G_UNIT, STR_DATE) VALUES ('84713000', '000', 'RPT LAPTOP', 'C62', '2020-01-01')",
            "INSERT INTO CarType (MANCDE, SUBCDE, TYPDSC) VALUES ('R1', '01', 'RPT TRAILER TRUCK')",
            "INSERT INTO RFPROVINCE (PROVINCE, DESCR) VALUES ('R1', 'RPT CAR PROVINCE')"}
            ' The statements run one at a time and nothing deletes them afterwards. The rows stay
            ' in the database for the rest of the run and are shared by every test.
            App.Exec(stmt)
        Next
    End Sub

    ' A cargo manifest (hman) under ref: bill B1 (shed RS01, delivery RPDEL, consignee from the
    ' customer master, 10 packages) and B2 (shed RS02, delivery THLCH, own consignee text, 20
    ' packages); containers C1 on B1, C2 and C3 (on a rack) on B2; the SAOPER total of 30 packages; and the
    ' container list rows of C1 (20') and C2 (40') that the DO and open-container reports read.
    Private Shared Sub Manifest(ByVal ref As String)
        ' Masters first, so the callsign, port, shed, customer and agent codes below resolve to
        ' names in the reports.
        Masters()
        ' Every other row below is keyed by ref, so the Manifest calls from separate tests don't
        ' collide. The QK package unit has no such key, so it is deleted and re-inserted to leave
        ' exactly one row each time.
        App.Exec("Delete From RFPKG Where G_UNITC = 'QK'")          ' package units are RFPKG codes, as MMAN picks them
        App.Exec("INSERT INTO RFPKG (G_UNITC, G_UNITN) VALUES ('QK', 'RPT PACKAGE')")
        ' The 2024-03-05 arrival date is the one the reports show as 05/03/2024. company_tax_no
        ' RPCOM1 and container_opt_tax_id RPTAX2 are what the header resolves to the ship agent
        ' and container operator names. received_ctrn_no ref & "R" is the value the MMAN header
        ' below repeats.
        App.Exec("INSERT INTO hman_edi (reference_no, callsign, voyage, arrival_date, company_tax_no, container_opt_tax_id, received_ctrn_no, processing_indicator) " &
                 "VALUES ('" & ref & "', 'RPCS1', 'V01', '2024-03-05', 'RPCOM1', 'RPTAX2', '" & ref & "R', '23')")
        ' B1 gives consignee_code RPCU1 and an empty consignee_all_desc. The cargo manifest then
        ' builds the consignee from cnee_detail plus the customer master's address, and the DO
        ' report from the address lines alone.
        App.Exec("INSERT INTO hman_bl_edi (reference_no, seq_no, bl_no, marks_no, goods_desc, shipper_detail, consignee_code, consignee_all_desc, cnee_detail, " &
                 "notify_detail, applicant_detail, shipper_all_desc, notify_all_desc, applicant_all_desc, gwt, wt_unit, no_of_pkg, pkg_unit, measurement, " &
                 "measurement_unit, pol, port_of_discharge, delivery_place, shed_no, cargo_type, cargo_movment) " &
                 "VALUES ('" & ref & "', 1, '" & ref & "B1', 'MARK ONE', 'GOODS ONE', 'SHIPPER ONE', 'RPCU1', '', 'CNEE ONE', 'NOTIFY ONE', 'APPLICANT ONE', " &
                 "'SHIPPER ONE ALL', 'NOTIFY ONE ALL', 'APPLICANT ONE ALL', 1500.5, 'KGM', 10, 'QK', 2.5, 'MTQ', 'RPPOL', 'RPPOD', 'RPDEL', 'RS01', 'GEN', 'FC')")
        ' B2 has no consignee code, so its own consignee_all_desc is shown as it stands. Its
        ' delivery place THLCH has no port master row; it is the value the place-of-delivery
        ' filter and the open and tranship reports select on.
        App.Exec("INSERT INTO hman_bl_edi (reference_no, seq_no, bl_no, marks_no, goods_desc, shipper_detail, consignee_code, consignee_all_desc, cnee_detail, " &
                 "notify_detail, applicant_detail, shipper_all_desc, notify_all_desc, applicant_all_desc, gwt, wt_unit, no_of_pkg, pkg_unit, measurement, " &
                 "measurement_unit, pol, port_of_discharge, delivery_place, shed_no, cargo_type, cargo_movment) " &
                 "VALUES ('" & ref & "', 2, '" & ref & "B2', 'MARK TWO', 'GOODS TWO', 'SHIPPER TWO', '', 'CONSIGNEE TWO ALL', 'CNEE TWO', 'NOTIFY TWO', 'APPLICANT TWO', " &
                 "'SHIPPER TWO ALL', 'NOTIFY TWO ALL', 'APPLICANT TWO ALL', 2.25, 'TNE', 20, 'QK', 4, 'MTQ', 'RPPOL', 'RPPOD', 'THLCH', 'RS02', 'GEN', 'FC')")
        ' Each entry reads seq|bill suffix|imo class|UN number|rack flag. The container number is
        ' ref & "C" & seq, e.g. RPCM00000001C1 for seq 1. Only C1 carries class 3 / UN 1203, and
        ' only C3 is on a rack.
        For Each c In {"1|B1|3|1203|N", "2|B2|||N", "3|B2|||Y"}
            ' Splitting on the pipe always gives five parts; an empty field becomes an empty
            ' string, which the insert stores as ''.
            Dim p = c.Split("|"c)
            App.Exec("INSERT INTO hman_cont_det (reference_no, bl_no, seq_no, container_no, imo_class, un_no, rack_indicator) " &
                     "VALUES ('" & ref & "', '" & ref & p(1) & "', " & p(0) & ", '" & ref & "C" & p(0) & "', '" & p(2) & "', '" & p(3) & "', '" & p(4) & "')")
        Next
        ' MMAN header under ref & "M", sharing received_ctrn_no ref & "R", callsign RPCS1 and
        ' voyage V01 with the hman header.
        App.Exec("INSERT INTO mman_edi (reference_no, received_ctrn_no, callsign, voyage) VALUES ('" & ref & "M', '" & ref & "R', 'RPCS1', 'V01')")
        ' The container operator tax id RPTAX2 equals the hman header's container_opt_tax_id.
        ' Total 30 is what the head row's agent_code check compares against.
        App.Exec("INSERT INTO mman_bl_edi (reference_no, seq_no, container_opt_tax_id, total_pkg) VALUES ('" & ref & "M', 1, 'RPTAX2', 30)")
        ' Container list rows go under their own reference ref & "L". C1's length code 2 is what
        ' the DO report counts as a 20' container, and its receipt place RPREC is what it shows as
        ' the bill's receipt place.
        App.Exec("INSERT INTO baplie_bl_edi (reference_no, seq_no, container_no, container_length, container_sizetype, receipt_place) " &
                 "VALUES ('" & ref & "L', 1, '" & ref & "C1', '2', 'R2G1', 'RPREC')")
        ' C2's length code 4 makes it the 40' container, and size type R5G1 gives RPT HIGH CUBE in
        ' the open and tranship reports. C3 gets no row here, so it counts toward neither size.
        App.Exec("INSERT INTO baplie_bl_edi (reference_no, seq_no, container_no, container_length, container_sizetype, receipt_place) " &
                 "VALUES ('" & ref & "L', 2, '" & ref & "C2', '4', 'R5G1', '')")
    End Sub

    ' A container list (baplie) under ref, processing indicator 22 (outward): K1, a full 20' x 8' x
    ' 9'6'' container in shed RS01, and K2, an empty (MTY, status 4) 40' container in shed RS02.
    Private Shared Sub ContainerList(ByVal ref As String)
        Masters()
        ' Processing indicator 22 is what the header shows as EX. shipagent_tax_id RPCOM1 resolves
        ' to RPT SHIP AGENT.
        App.Exec("INSERT INTO baplie_edi (reference_no, seq_no, callsign, voyage, arrival_date, processing_indicator, shipagent_tax_id) " &
                 "VALUES ('" & ref & "', 1, 'RPCS1', 'V02', '2024-04-06', '22', 'RPCOM1')")
        ' K1 has length 2, width 8 and height code 5, which the report shows as 20, 8 and 9'6''.
        ' Status seq R81 gives RPT FULL, material Q RPT STEEL, and type RQ RPT DRY. The remark is
        ' overwritten in one test to carry a comma.
        App.Exec("INSERT INTO baplie_bl_edi (reference_no, seq_no, bl_no, container_no, stowage_position, container_opt_tax_id, gwt, container_length, " &
                 "container_weight, container_height, container_material, container_type, container_status_seq, status, un_number, imo_class, pol, pod, " &
                 "delivery_place, shed_number, reefer_temperature, freetext_remark) " &
                 "VALUES ('" & ref & "', 1, 'BLK1', '" & ref & "K1', '0010203', 'RPTAX2', 12000, '2', '8', '5', 'Q', 'RQ', 'R81', '8', '1203', '3', " &
                 "'RPPOL', 'RPPOD', 'RPDEL', 'RS01', '', 'FRAGILE')")
        ' K2 has length code 4 and status 4, which together make it the 40' empty container
        ' counted in Con40_emtry. Its status seq R82 carries the description MTY that the inward
        ' filter matches.
        App.Exec("INSERT INTO baplie_bl_edi (reference_no, seq_no, bl_no, container_no, stowage_position, container_opt_tax_id, gwt, container_length, " &
                 "container_weight, container_height, container_material, container_type, container_status_seq, status, un_number, imo_class, pol, pod, " &
                 "delivery_place, shed_number, reefer_temperature, freetext_remark) " &
                 "VALUES ('" & ref & "', 2, 'BLK2', '" & ref & "K2', '0010204', 'RPTAX2', 3800, '4', '8', '2', 'Q', 'RQ', 'R82', '4', '', '', " &
                 "'RPPOL', 'RPPOD', 'RPDEL', 'RS02', '', '')")
    End Sub

    ' ---- reading what the forms showed and wrote ----------------------------------------------------

    ' The rows the form handed to the report in its viewer, by table: the report's tables, then
    ' "<subreport> / <table>" for its sub-reports (the Crystal stand-in keeps them in AllTables).
    Private Shared Function Shown(ByVal frm As Form) As Dictionary(Of String, IList)
        ' The viewer is fetched by its field name through UI.Field. TryCast leaves Nothing when no
        ' ReportDocument is set, so the assertion below fails with a message rather than a cast
        ' exception.
        Dim rpt = TryCast(UI.Field(Of CrystalDecisions.Windows.Forms.CrystalReportViewer)(frm, "crvDisplay").ReportSource, ReportDocument)
        Assert.True(rpt IsNot Nothing, "no report in the viewer")
        Dim res As New Dictionary(Of String, IList)
        ' AllTables is reached by reflection as a non-public instance method. Its result is
        ' enumerated as KeyValuePair(Of String, Object), with the table name as key and the row
        ' list as value.
        Dim all = rpt.GetType().GetMethod("AllTables", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(rpt, Nothing)
        For Each kv As KeyValuePair(Of String, Object) In CType(all, IEnumerable)
            ' Assigning through the indexer means a repeated key keeps the last list instead of
            ' throwing.
            res(kv.Key) = CType(kv.Value, IList)
        Next
        ' A new dictionary is built on each call, so reading again after another preview reflects
        ' that preview's report.
        Return res
    End Function

    ''' <summary>
    ''' Throws KeyNotFoundException when the form handed no table of that name. Cast throws when the
    ''' rows are not of type T.
    ''' </summary>
    Private Shared Function Rows(Of T)(ByVal frm As Form, ByVal table As String) As List(Of T)
        Return Shown(frm)(table).Cast(Of T)().ToList()
    End Function

    ' The layout file the report in the viewer was loaded from.
    Private Shared Function Layout(ByVal frm As Form) As String
        ' ReportName is read by reflection as a non-public property. Its value is the layout file
        ' name, e.g. CargoManifest.rpt, that the tests compare.
        Dim rpt As Object = UI.Field(Of CrystalDecisions.Windows.Forms.CrystalReportViewer)(frm, "crvDisplay").ReportSource
        Return CStr(rpt.GetType().GetProperty("ReportName", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(rpt, Nothing))
    End Function

    ' Cells of an .xls workbook's first sheet as text, row by row.
    Private Shared Function Sheet(ByVal path As String) As List(Of String())
        Dim res As New List(Of String())
        ' The file is opened read-only, and Using closes it before Sheet returns, so a later
        ' export can overwrite the same path.
        Using fs As New IO.FileStream(path, IO.FileMode.Open, IO.FileAccess.Read)
            Dim wb As New HSSFWorkbook(fs)
            Dim sh = wb.GetSheetAt(0)
            ' LastRowNum is the zero-based index of the last row, hence the inclusive loop. A
            ' missing row still adds an empty array, so cells(5) is always the sheet's sixth row.
            For r = 0 To sh.LastRowNum
                Dim row = sh.GetRow(r)
                Dim cells As New List(Of String)
                If row IsNot Nothing Then
                    ' In NPOI, LastCellNum is one past the last cell index, hence the -1. Missing
                    ' cells become "", so column positions hold: index 16 is always column Q.
                    For c = 0 To row.LastCellNum - 1
                        ' ToString gives a cell's displayed text, e.g. "10" for the package count
                        ' or "12000" for a weight.
                        cells.Add(If(row.GetCell(c) Is Nothing, "", row.GetCell(c).ToString()))
                    Next
                End If
                res.Add(cells.ToArray())
            Next
        End Using
        Return res
    End Function

    ''' <summary>
    ''' The barcode image bytes are read as a bitmap and decoded as CODE 39 only. Nothing comes back
    ''' when no barcode is found, so the comparing assertion fails with a mismatch instead of an
    ''' exception.
    ''' </summary>
    Private Shared Function Decode(ByVal png As Byte()) As String
        Using ms As New IO.MemoryStream(png), bmp As New Drawing.Bitmap(ms)
            Dim reader As New ZXing.BarcodeReader()
            reader.Options.PossibleFormats = New List(Of ZXing.BarcodeFormat) From {ZXing.BarcodeFormat.CODE_39}
            Dim r = reader.Decode(bmp)
            Return If(r Is Nothing, Nothing, r.Text)
        End Using
    End Function

    ' The installed program folder holds ExcelFile\ (the build makes it beside the exe); the test
    ' run's copy of the program gets it here.
    Private Shared Function ExcelFile(ByVal name As String) As String
        ' CreateDirectory does nothing when the folder already exists. sPathXLS is used directly
        ' as a prefix, so it has to end in a path separator.
        IO.Directory.CreateDirectory(modGParam.sPathXLS)
        Return modGParam.sPathXLS & name
    End Function

    ' ---- Frm_Report: cargo manifest ---------------------------------------------------------------

    <Fact>
    Public Sub CargoManifestShowsBillsAndExportsExcel()
        ' Each test has its own reference number, so rows that other tests left in the shared
        ' database never enter its report.
        Const ref = "RPCM00000001"
        Manifest(ref)
        ' The export name is ref, then the filter choice (All here, Status_MTY for the status
        ' filter), then the layout.
        Dim xls = ExcelFile(ref & "_All_CargoManifest.xls")
        Dim frm As Frm_Report = Nothing
        Try
            UI.Run(Sub()
                       sReferenceNo = ref          ' as frmMMAN's Print button does
                       ' This is the My.Forms default instance, the same object every time until
                       ' closed; the Finally block closes it so the next test gets a fresh one.
                       frm = Global.ZenneLin.My.MyProject.Forms.Frm_Report
                       frm.Show()
                       ' The All choice is set before the preview click, because the preview reads
                       ' the choice when it runs.
                       frm.ckAll.Checked = True
                       frm.Button1.PerformClick()
                   End Sub)
            ' Single also proves the header was handed exactly once.
            Dim head = Rows(Of hman_ediRow)(frm, "ZenneLin_hman_ediRow").Single()
            Assert.Equal("RPT VESSEL ONE", head.vessel_name)
            Assert.Equal("05/03/2024", head.arrival_date)
            Assert.Equal("RPT SHIP AGENT", head.company_tax_name)
            Assert.Equal("RPT CONTAINER OPERATOR", head.agent_name)
            Assert.Equal("N", head.agent_code)              ' 10 + 20 packages = the SAOPER total 30
            Dim bills = Rows(Of hman_bl_ediRow)(frm, "ZenneLin_hman_bl_ediRow")
            Assert.Equal({ref & "B1", ref & "B2"}, bills.Select(Function(b) b.BLNo).ToArray())
            ' The unit codes KGM and TNE come out spelled in full, one per bill.
            Assert.Equal("KILOGRAM", bills(0).wt_unit)
            Assert.Equal("METRIC TON", bills(1).wt_unit)
            Assert.Equal("CUBLIC METRE", bills(0).measurement_unit)
            Assert.Equal("RPT LOAD PORT", bills(0).pol)
            Assert.Equal("RPT DISCHARGE PORT", bills(0).port_of_discharge)
            Assert.Equal("RPT DELIVERY PLACE", bills(0).delivery_place)
            ' For B1, cnee_detail comes first, then a CRLF, then the customer master's address.
            ' StartsWith is used because the district, province and country lines follow.
            Assert.StartsWith("CNEE ONE" & vbCrLf & "12 RPT ROAD", bills(0).consignee_all_desc)
            Assert.Equal("CONSIGNEE TWO ALL", bills(1).consignee_all_desc)
            Dim conts = Rows(Of hman_cont_ediRow)(frm, "SubCargoManifest.rpt / ZenneLin_hman_cont_ediRow")
            ' Sorted before comparing, since the sub-report's row order is not what this test
            ' checks.
            Assert.Equal({ref & "C1", ref & "C2", ref & "C3"}, conts.Select(Function(c) c.container_no).OrderBy(Function(s) s).ToArray())
            Assert.Equal("CargoManifest.rpt", Layout(frm))

            ' Emptying the message list first means AllMessages holds only what the export
            ' reports.
            UI.ClearMessages()
            UI.Run(Sub() frm.btExcel.PerformClick())
            Assert.Contains("Export Excel Report to Path : " & xls & " Completed", UI.AllMessages())
            ' The export writes the .xls only; no CSV appears under the same name.
            Assert.False(IO.File.Exists(ExcelFile(ref & "_All_CargoManifest.csv")))
            Dim cells = Sheet(xls)
            Assert.Equal("Cargo Manifest", cells(0)(7))
            Assert.Contains(cells, Function(r) r.Length > 0 AndAlso r(0) = "Vessel Name :   RPT VESSEL ONE")
            Dim b1 = cells.Single(Function(r) r.Length > 0 AndAlso r(0) = ref & "B1")
            ' Skip(1).Take(4) reads columns B to E of the bill line: package count, package unit
            ' code, goods and marks. The code QK appears here, not its name.
            Assert.Equal({"10", "QK", "GOODS ONE", "MARK ONE"}, b1.Skip(1).Take(4).ToArray())
            Assert.Equal(ref & "C1", b1(16))
            Dim b2 = cells.FindIndex(Function(r) r.Length > 0 AndAlso r(0) = ref & "B2")
            Assert.Equal(ref & "C2", cells(b2)(16))
            ' The first container of B2 shares the bill's line; each further one gets its own row
            ' below, in the same column.
            Assert.Equal(ref & "C3", cells(b2 + 1)(16))     ' a further container of B2 on its own line
        Finally
            ' frm stays Nothing when the failure came before the form was assigned, hence the
            ' check.
            UI.Run(Sub() If frm IsNot Nothing Then frm.Close())
        End Try
    End Sub

    ' Only one place filter applies: shed, BL or place of delivery; the delivery place switches the
    ' layout to CargoManifest_del.rpt.
    <Fact>
    Public Sub CargoManifestFiltersByShedBlAndPlaceOfDelivery()
        Const ref = "RPCM00000002"
        Manifest(ref)
        Dim frm As Frm_Report = Nothing
        ' The lambda reads frm when it is called, so it sees the form assigned inside UI.Run and
        ' the latest preview.
        Dim billsShown = Function() Rows(Of hman_bl_ediRow)(frm, "ZenneLin_hman_bl_ediRow").Select(Function(b) b.BLNo).ToArray()
        Try
            UI.Run(Sub()
                       sReferenceNo = ref
                       frm = Global.ZenneLin.My.MyProject.Forms.Frm_Report
                       frm.Show()
                       ' The shed filter RS02 leaves only B2, the one bill in that shed.
                       frm.rbShed.Checked = True
                       frm.cbShed.Text = "RS02"
                       frm.Button1.PerformClick()
                   End Sub)
            Assert.Equal({ref & "B2"}, billsShown())
            UI.Run(Sub()
                       ' The shed choice is not undone here, yet only B1, which sits in shed RS01,
                       ' is shown. So the bill choice is the one applied.
                       frm.ckBL.Checked = True
                       frm.cbBl.Text = ref & "B1"
                       frm.Button1.PerformClick()
                   End Sub)
            Assert.Equal({ref & "B1"}, billsShown())
            Assert.Equal("CargoManifest.rpt", Layout(frm))
            UI.Run(Sub()
                       ' THLCH matches only B2. The delivery place choice is also what moves the
                       ' layout to the _del variant.
                       frm.ckPOD.Checked = True
                       frm.cbPOD.Text = "THLCH"
                       frm.Button1.PerformClick()
                   End Sub)
            Assert.Equal({ref & "B2"}, billsShown())
            Assert.Equal("CargoManifest_del.rpt", Layout(frm))
        Finally
            UI.Run(Sub() If frm IsNot Nothing Then frm.Close())
        End Try
    End Sub

    ' A goods description with an inch sign keeps it in its cell of the export.
    <Fact>
    Public Sub CargoManifestExportKeepsInchSign()
        Const ref = "RPCM00000003"
        Manifest(ref)
        ' The doubled quote in a VB string stands for one quote character, so the stored goods
        ' text is PIPE 2" DIA.
        App.Exec("UPDATE hman_bl_edi SET goods_desc = 'PIPE 2"" DIA' WHERE bl_no = '" & ref & "B1'")
        Dim xls = ExcelFile(ref & "_All_CargoManifest.xls")
        Dim frm As Frm_Report = Nothing
        Try
            UI.Run(Sub()
                       sReferenceNo = ref
                       frm = Global.ZenneLin.My.MyProject.Forms.Frm_Report
                       frm.Show()
                       frm.ckAll.Checked = True
                       ' The export is clicked without a preview first, so the export builds its
                       ' own data from the choices on the form.
                       frm.btExcel.PerformClick()
                   End Sub)
            Dim b1 = Sheet(xls).Single(Function(r) r.Length > 0 AndAlso r(0) = ref & "B1")
            ' Skip(3).Take(2) reads columns D and E, goods and marks, checking the quote did not
            ' split or shift the cells.
            Assert.Equal({"PIPE 2"" DIA", "MARK ONE"}, b1.Skip(3).Take(2).ToArray())
        Finally
            UI.Run(Sub() If frm IsNot Nothing Then frm.Close())
        End Try
    End Sub

    ' ---- Frm_ReportCLIS: container list ------------------------------------------------------------

    <Fact>
    Public Sub ContainerListShowsContainersAndExportsExcel()
        Const ref = "RPCL00000001"
        ContainerList(ref)
        ' The comma in the remark checks that the remark stays one cell, column L of K1's row, in
        ' the export.
        App.Exec("UPDATE baplie_bl_edi SET freetext_remark = 'FRAGILE, KEEP DRY' WHERE container_no = '" & ref & "K1'")
        Dim xls = ExcelFile(ref & "_All_ContainerList.xls")
        Dim frm As Frm_ReportCLIS = Nothing
        Try
            UI.Run(Sub()
                       sReferenceNo = ref          ' as frmCLIS's Print button does
                       ' sCaseCLIS 1 selects the outward ContainerList.rpt layout and its export;
                       ' 2 selects the inward pair.
                       sCaseCLIS = "1"
                       frm = Global.ZenneLin.My.MyProject.Forms.Frm_ReportCLIS
                       frm.Show()
                       frm.ckAll.Checked = True
                       frm.btPrev.PerformClick()
                   End Sub)
            Assert.Equal("ContainerList.rpt", Layout(frm))
            Dim head = Rows(Of baplie_ediRow)(frm, "ZenneLin_baplie_ediRow").Single()
            Assert.Equal("EX", head.processing)
            Assert.Equal("RPT SHIP AGENT", head.shipagent_name)
            Assert.Equal("06/04/2024", head.arrival_date)
            Dim conts = Rows(Of baplie_bl_ediRow)(frm, "ZenneLin_baplie_bl_ediRow")
            Assert.Equal({ref & "K1", ref & "K2"}, conts.Select(Function(c) c.container_no).ToArray())
            Dim k1 = conts(0)
            ' Length 2, width 8 and height code 5 come out as 20, 8 and 9'6''.
            Assert.Equal({"20", "8", "9'6''"}, {k1.container_length, k1.container_weight, k1.container_height})
            Assert.Equal({"RPT FULL", "RPT STEEL", "RPT DRY", "RPT CONTAINER OPERATOR"}, {k1.status, k1.container_material, k1.container_type, k1.cnee_name})
            Assert.Equal("RPT DISCHARGE PORT", k1.delivery_place)    ' outward: the pod port's name
            Assert.Equal("RPT LOAD PORT", k1.pod)                    ' outward: the pol port's name
            ' K1 counts as one full 20' container; K2, status 4 at 40', counts in Con40_emtry.
            Assert.Equal(1, k1.Con20)
            Assert.Equal(1, conts(1).Con40_emtry)

            UI.ClearMessages()
            UI.Run(Sub() frm.btExcel.PerformClick())
            Assert.Contains("Export Excel Completed In Path : " & xls, UI.AllMessages())
            Dim cells = Sheet(xls)
            ' Outward sheet layout: title in row 1 column F, column headings in row 5, one
            ' container per row from row 6, and the total line right after the last container.
            Assert.Equal("Outward Container List", cells(0)(5))
            Assert.Equal("Seq", cells(4)(0))
            Assert.Equal({"1", ref & "K1", "20x8x9'6''", "RPT FULL", "RPT STEEL", "RPT DRY", "12000", "RPT CONTAINER OPERATOR", "3", "1203", "", "FRAGILE, KEEP DRY", "RPPOL"}, cells(5))
            Assert.Equal(ref & "K2", cells(6)(1))
            Assert.Equal("Total CONTAINER = 2", cells(7)(0))
        Finally
            UI.Run(Sub() If frm IsNot Nothing Then frm.Close())
        End Try
    End Sub

    ' Inward (sCaseCLIS 2, the Inward button) uses InwardContainerList.rpt and its own export; the
    ' status filter MTY keeps only the empty container.
    <Fact>
    Public Sub ContainerListInwardLayoutAndStatusFilter()
        Const ref = "RPCL00000002"
        ContainerList(ref)
        ' The file name carries the filter, Status_MTY, where the outward test's carries All.
        Dim xls = ExcelFile(ref & "_Status_MTY_InwardContainerList.xls")
        Dim frm As Frm_ReportCLIS = Nothing
        Try
            UI.Run(Sub()
                       sReferenceNo = ref
                       sCaseCLIS = "2"
                       frm = Global.ZenneLin.My.MyProject.Forms.Frm_ReportCLIS
                       frm.Show()
                       frm.ckStatus.Checked = True
                       ' MTY matches K2's status description through status seq R82; K1's RPT FULL
                       ' does not match.
                       frm.cbContStatus.Text = "MTY"
                       frm.btPrev.PerformClick()
                   End Sub)
            Assert.Equal("InwardContainerList.rpt", Layout(frm))
            Assert.Equal({ref & "K2"}, Rows(Of baplie_bl_ediRow)(frm, "ZenneLin_baplie_bl_ediRow").Select(Function(c) c.container_no).ToArray())
            UI.Run(Sub() frm.btExcel.PerformClick())
            Dim cells = Sheet(xls)
            ' The inward export puts its heading row one row lower than the outward one, with the
            ' container number first.
            Assert.Equal("CONTAINER NO.", cells(5)(0))
            Assert.Equal({ref & "K2", "1"}, cells(6).Take(2).ToArray())
            Assert.Equal("Total CONTAINER = 1", cells(7)(0))
        Finally
            UI.Run(Sub() If frm IsNot Nothing Then frm.Close())
        End Try
    End Sub

    ' ---- Frm_DOReport: delivery order ----------------------------------------------------------------

    <Fact>
    Public Sub DOReportShowsBillsWithUnitsAndContainerSizes()
        Const ref = "RPDO00000001"
        Manifest(ref)
        Dim frm As Frm_DOReport = Nothing
        Try
            UI.Run(Sub()
                       sReferenceNo = ref          ' as frmMMAN's DO Print button does
                       frm = Global.ZenneLin.My.MyProject.Forms.Frm_DOReport
                       frm.Show()
                       ' rbAll hands every bill of the manifest to the report.
                       frm.rbAll.Checked = True
                       frm.Button1.PerformClick()
                   End Sub)
            Assert.Equal("RPT VESSEL ONE", Rows(Of hman_ediRow)(frm, "ZenneLin_hman_ediRow").Single().vessel_name)
            Dim bills = Rows(Of hman_bl_ediRow)(frm, "ZenneLin_hman_bl_ediRow")
            Assert.Equal({ref & "B1", ref & "B2"}, bills.Select(Function(b) b.BLNo).ToArray())
            ' The DO report resolves the package unit QK to its RFPKG name, where the cargo
            ' manifest export shows the code.
            Assert.Equal("RPT PACKAGE", bills(0).pkg_unit)
            Assert.Equal("RS01", bills(0).Shed)
            ' Read from C1's row in the container list under ref & "L".
            Assert.Equal("RPT RECEIPT PLACE", bills(0).receipt_place)
            ' B1 has C1 (length code 2), so one 20' container. B2 has C2 (code 4) as its one 40'
            ' container; C3 has no container list row and adds nothing.
            Assert.Equal({1, 0}, {bills(0).c20feet, bills(0).c40feet})
            Assert.Equal({0, 1}, {bills(1).c20feet, bills(1).c40feet})
            ' Unlike the cargo manifest, the DO consignee starts with a bare CRLF: the address
            ' line and then district, sub-province, province, post code and country joined by
            ' spaces.
            Assert.Equal(vbCrLf & "12 RPT ROAD" & vbCrLf & "RPT DISTRICT RPT SUBPROVINCE RPT PROVINCE 10110 TH", bills(0).consignee_all_desc)
            ' The key is matched with EndsWith, so any prefix before the sub-report name is
            ' accepted. All three containers of the manifest are handed to the sub-report.
            Dim sub1 = Shown(frm).Single(Function(kv) kv.Key.EndsWith("SubDOManifest.rpt / ZenneLin_hman_cont_ediRow")).Value
            Assert.Equal(3, sub1.Count)
        Finally
            UI.Run(Sub() If frm IsNot Nothing Then frm.Close())
        End Try
    End Sub

    ' The layout follows DOReport.ini's COMPANY and the Form / Non Form choice; the BL choice shows
    ' that bill only.
    <Fact>
    Public Sub DOReportLayoutFollowsCompanyAndBl()
        Const ref = "RPDO00000002"
        Manifest(ref)
        Dim frm As Frm_DOReport = Nothing
        ' doCompany is shared state that other tests read, so its value is kept here and put back
        ' in Finally.
        Dim company = doCompany
        Try
            UI.Run(Sub()
                       sReferenceNo = ref
                       ' doCompany is set before the preview click, which reads it to pick the
                       ' layout.
                       doCompany = "MCC"
                       frm = Global.ZenneLin.My.MyProject.Forms.Frm_DOReport
                       frm.Show()
                       frm.rbBl.Checked = True
                       frm.cbBL.Text = ref & "B2"
                       frm.Button1.PerformClick()
                   End Sub)
            Assert.Equal("DOFormMCC.rpt", Layout(frm))
            Assert.Equal({ref & "B2"}, Rows(Of hman_bl_ediRow)(frm, "ZenneLin_hman_bl_ediRow").Select(Function(b) b.BLNo).ToArray())
            ' With B2 chosen, the MCC sub-report gets only B2's two containers, C2 and C3, not all
            ' three.
            Assert.Equal(2, Shown(frm)("SubDOManifestMCC.rpt / ZenneLin_hman_cont_ediRow").Count)
            UI.Run(Sub()
                       ' The Non Form choice switches to the Non variant of the same company's
                       ' layout.
                       frm.rbnon.Checked = True
                       frm.Button1.PerformClick()
                   End Sub)
            Assert.Equal("DOFormMCCNon.rpt", Layout(frm))
            UI.Run(Sub()
                       ' The company is changed on the open form without reopening it. The next
                       ' preview reads the new value, giving the HA layout and the plain DO
                       ' sub-report.
                       doCompany = "WIN"
                       frm.Button1.PerformClick()
                   End Sub)
            Assert.Equal("DOFormHANon.rpt", Layout(frm))
            Assert.True(Shown(frm).ContainsKey("SubDOManifest.rpt / ZenneLin_hman_cont_ediRow"))
        Finally
            UI.Run(Sub()
                       doCompany = company
                       If frm IsNot Nothing Then frm.Close()
                   End Sub)
        End Try
    End Sub

    ' A manifest saved without its arrival date can't be shown whole: Preview says why rather than show
    ' the report as if complete (issue 47).
    <Fact>
    Public Sub DOReportOfAManifestWithoutArrivalDateSaysWhy()
        Const ref = "RPDO00000004"
        Masters()
        ' The header is saved without arrival_date and the bill with only its goods, which is what
        ' makes the preview stop on the date conversion.
        App.Exec("INSERT INTO hman_edi (reference_no, callsign, voyage) VALUES ('" & ref & "', 'RPCS1', 'V01')")
        App.Exec("INSERT INTO hman_bl_edi (reference_no, seq_no, bl_no, goods_desc) VALUES ('" & ref & "', 1, '" & ref & "B1', 'GOODS ONE')")
        Dim frm As Frm_DOReport = Nothing
        Try
            UI.ClearMessages()
            UI.Run(Sub()
                       sReferenceNo = ref
                       frm = Global.ZenneLin.My.MyProject.Forms.Frm_DOReport
                       frm.Show()
                       frm.rbAll.Checked = True
                       frm.Button1.PerformClick()
                   End Sub)
            ' The whole message list is compared, so the conversion message is the only one shown.
            Assert.Equal("Conversion from string """" to type 'Date' is not valid.", UI.AllMessages())
            ' The bill table is still in the viewer but holds no rows.
            Assert.Empty(Rows(Of hman_bl_ediRow)(frm, "ZenneLin_hman_bl_ediRow"))
        Finally
            UI.Run(Sub() If frm IsNot Nothing Then frm.Close())
        End Try
    End Sub

    ' ---- Frm_OpenReport and Frm_TranshipReport: containers to open at THLCH ---------------------------

    ' Opens the form as its MainMenu item does (shown to COMPANY MCC) and previews all bills.
    Private Shared Function PreviewAll(Of T As {Form, New})(ByVal ref As String) As T
        ' New T() builds a fresh form each time instead of the My.Forms default instance, and
        ' MdiParent App.Main makes it a child as the menu item does.
        Dim frm As T = Nothing
        UI.Run(Sub()
                   sReferenceNo = ref
                   ' doCompany is changed here without being put back; each caller keeps the old
                   ' value and restores it itself.
                   doCompany = "MCC"
                   frm = New T()
                   frm.MdiParent = App.Main
                   frm.Show()
                   ' Controls are found by field name, since T only promises a Form with a
                   ' parameterless constructor.
                   UI.Field(Of RadioButton)(frm, "rbAll").Checked = True
                   UI.Field(Of Button)(frm, "Button1").PerformClick()
               End Sub)
        Return frm
    End Function

    ' Only the THLCH bill (B2) is listed, with its containers C2 (a 40' high cube) and C3.
    Private Shared Function THLCHBill(ByVal frm As Form, ByVal ref As String, ByVal subreport As String) As OpenReport_Row
        ' Single proves that B2, the THLCH bill, is the only one listed.
        Dim bill = Rows(Of OpenReport_Row)(frm, "ZenneLin_OpenReport_Row").Single()
        Assert.Equal(ref & "B2", bill.bl_no)
        ' CStr(CDec(...)) gives the package count as plain text, e.g. 20 → "20", however the row
        ' stores it.
        Assert.Equal({"RPT VESSEL ONE", "05/03/2024", "20", "RPT PACKAGE", "RPT SHED TWO"},
                     {bill.vessel_name, bill.arrival_date, CStr(CDec(bill.no_of_pkg)), bill.pkg_unit, bill.ShedName})
        ' B2's gross weight 2.25 comes through unchanged.
        Assert.Equal(2.25D, CDec(bill.gwt))
        Dim conts = Rows(Of OpenSubReport_Row)(frm, subreport & " / ZenneLin_OpenSubReport_Row")
        Assert.Equal({ref & "C2", ref & "C3"}, conts.Select(Function(c) c.container_no).ToArray())
        ' Sequence numbers restart per bill: C2 is 1 here though its hman seq_no is 2. Its size 40
        ' comes from length code 4, and its type name from R5G1.
        Assert.Equal({"1", "40", "RPT HIGH CUBE"}, {conts(0).seq_no, conts(0).container_size, conts(0).container_type})
        ' C3 follows as 2; it has no container list row, so only its sequence is checked.
        Assert.Equal("2", conts(1).seq_no)
        Return bill
    End Function

    ''' <summary>
    ''' The open container report for company MCC lists B2 with both its containers.
    ''' </summary>
    <Fact>
    Public Sub OpenReportShowsTHLCHBillsAndContainers()
        Const ref = "RPOP00000001"
        Manifest(ref)
        Dim company = doCompany
        Dim frm As Frm_OpenReport = Nothing
        Try
            frm = PreviewAll(Of Frm_OpenReport)(ref)
            Assert.Equal("OpenContainer_MCC.rpt", Layout(frm))
            Assert.Equal("2", THLCHBill(frm, ref, "SubOpenReport.rpt").Cont_cnt)        ' every container of the bill
        Finally
            UI.Run(Sub()
                       doCompany = company
                       If frm IsNot Nothing Then frm.Close()
                   End Sub)
        End Try
    End Sub

    ''' <summary>
    ''' Same bill as the open report, but with counts split by rack flag and the consignee taken
    ''' from cnee_detail.
    ''' </summary>
    <Fact>
    Public Sub TranshipReportShowsTHLCHBillsAndContainers()
        Const ref = "RPTR00000001"
        Manifest(ref)
        Dim company = doCompany
        Dim frm As Frm_TranshipReport = Nothing
        Try
            frm = PreviewAll(Of Frm_TranshipReport)(ref)
            Assert.Equal("TranshipContainer_MCC.rpt", Layout(frm))
            Dim bill = THLCHBill(frm, ref, "SubTranshipReport.rpt")
            ' C2 is off a rack and C3 is on one, giving one of each. The consignee is B2's
            ' cnee_detail, not its consignee_all_desc.
            Assert.Equal({"1", "1", "CNEE TWO"}, {bill.Cont_cnt, bill.Rack_cnt, bill.Consignee_name})   ' off and on a rack
        Finally
            UI.Run(Sub()
                       doCompany = company
                       If frm IsNot Nothing Then frm.Close()
                   End Sub)
        End Try
    End Sub

    ' A manifest saved without bills yet: the place of delivery list opens empty.
    Private Shared Sub EmptyPlaceOfDeliveryList(Of T As {Form, New})(ByVal ref As String)
        Masters()
        ' Only the header is saved, with no bills and so no delivery places.
        App.Exec("INSERT INTO hman_edi (reference_no, callsign, voyage, arrival_date) VALUES ('" & ref & "', 'RPCS1', 'V01', '2024-03-05')")
        Dim frm As T = Nothing
        Try
            UI.Run(Sub()
                       sReferenceNo = ref
                       frm = New T()
                       frm.MdiParent = App.Main
                       frm.Show()
                       ' The reference box is filled before the list opens.
                       UI.Field(Of TextBox)(frm, "txRefno").Text = ref        ' as the Edit button's choice does
                       UI.Field(Of RadioButton)(frm, "rbDel").Checked = True
                       ' The DropDown event is raised so the form fills the list.
                       Raise(UI.Field(Of ComboBox)(frm, "cbDel"), "DropDown")
                   End Sub)
            ' The item count is read through UI.RunGet, like every other read of the form's
            ' controls.
            Assert.Equal(0, UI.RunGet(Function() UI.Field(Of ComboBox)(frm, "cbDel").Items.Count))
        Finally
            UI.Run(Sub() If frm IsNot Nothing Then frm.Close())
        End Try
    End Sub

    ''' <summary>
    ''' Tranship report form, with its own reference.
    ''' </summary>
    <Fact>
    Public Sub TranshipReportEmptyPlaceOfDeliveryList()
        EmptyPlaceOfDeliveryList(Of Frm_TranshipReport)("RPTR00000002")
    End Sub

    ''' <summary>
    ''' DO report form, with its own reference.
    ''' </summary>
    <Fact>
    Public Sub DOReportEmptyPlaceOfDeliveryList()
        EmptyPlaceOfDeliveryList(Of Frm_DOReport)("RPDO00000003")
    End Sub

    ' ---- Frm_TGDSReport: transition control (TGDS) -------------------------------------------------

    <Fact>
    Public Sub TGDSReportShowsDeclarationWithBarcode()
        Const ref = "RPGD00000001"
        Masters()
        ' CarType R101 resolves through the CarType master as R1 + 01, and CarProvince R1 is shown
        ' after the licence number. Import shed RS01 and discharge value RS02 both appear as code,
        ' dash, shed name.
        App.Exec("INSERT INTO tgds_edi (ReferenceNo, TGDS_NO, TranshipmentType, ProcessingIndicator, ApplicantTaxno, ApplicantBranch, ApplicantNameTH, " &
                 "ContNo, ContSizeType, ShedNoImp, DichargePort, ShedNoExp, LoadPort, SealNo, CarType, CarProvince, CarLicense, TrailerLicense, GPSID, JOBNO) " &
                 "VALUES ('" & ref & "', 'GD6701234567', '1', '24', 'RPTAX9', '000000', 'RPT APPLICANT', 'RPTU1234567', '45G1', 'RS01', 'RS02', 'RS02', 'RS01', " &
                 "'SEAL9', 'R101', 'R1', '70-1234', '71-5678', 'GPS9', 'JOB9')")
        ' The declarations are inserted in reverse order; the report lists them by declaration
        ' number, RPTS00000001 first.
        For Each d In {"RPTS00000002|BLT2|2024-05-08", "RPTS00000001|BLT1|2024-05-07"}
            Dim p = d.Split("|"c)
            ' The outward bill number is the inward one plus X, e.g. BLT1X.
            App.Exec("INSERT INTO tgds_imp_edi (ReferenceNo, tship_dec_no, Seq, bl_no, bl_no_ex, VesselName, ArrivalDate, Package, PackageUnit, GrossWeight, GrossWeightUnit) " &
                     "VALUES ('" & ref & "', '" & p(0) & "', 1, '" & p(1) & "', '" & p(1) & "X', 'RPT FEEDER', '" & p(2) & "', 5, 'PK', 100, 'KGM')")
        Next
        Dim frm As Frm_TGDSReport = Nothing
        Try
            UI.Run(Sub()
                       sReferenceNo = ref          ' as frmTranContainer's Print button does
                       ' sTrantype 1 is set as the document form does before showing the report.
                       sTrantype = "1"
                       frm = Global.ZenneLin.My.MyProject.Forms.Frm_TGDSReport
                       frm.Show()                  ' Load previews
                   End Sub)
            Assert.Equal("TransContainerReport.rpt", Layout(frm))
            Dim head = Rows(Of tgds_ediRow)(frm, "ZenneLin_tgds_ediRow").Single()
            Assert.Equal("GD6701234567", head.tgds_dec_no)
            ' The barcode image decodes as CODE 39 to the same number as tgds_dec_no.
            Assert.Equal("GD6701234567", Decode(head.barcode))
            Assert.Equal({"RS01 - RPT SHED ONE", "RS02 - RPT SHED TWO", "RPT TRAILER TRUCK", "70-1234 RPT CAR PROVINCE", "RPTU1234567", "SEAL9", "JOB9"},
                         {head.ShedNoImp, head.DichargePort, head.Cartype, head.Carlicense, head.ContainerNo, head.SealNo, head.Jobno})
            Assert.Equal("RPT FEEDER", head.VesselName)
            Dim lines = Rows(Of tgds_bl_ediRow)(frm, "ZenneLin_tgds_bl_ediRow")
            Assert.Equal({"RPTS00000001", "RPTS00000002"}, lines.Select(Function(l) l.Transit_Dec_no).ToArray())
            Assert.Equal({"BLT1", "5", "PK"}, {lines(0).bl_no_im, CStr(lines(0).pack_im), lines(0).packU_im})

            Dim export = ExcelFile(ref & "_TranContainer_Manifest.xls")
            UI.Run(Sub() frm.btExcel.PerformClick())
            ' The export is read as plain text and searched for the second declaration number.
            Assert.Contains("RPTS00000002", IO.File.ReadAllText(export))
        Finally
            UI.Run(Sub() If frm IsNot Nothing Then frm.Close())
        End Try
    End Sub

    ' ---- Frm_TSHIPReport: transhipment / transit (TSHIP) ---------------------------------------------

    Private Shared Sub Tship(ByVal ref As String, ByVal decNo As String, ByVal type As String)
        ' One transhipment item 1 joins the inward bill HBL7 and the outward bill HBL8, each
        ' naming the other, with goods, value and two permits.
        Masters()
        App.Exec("INSERT INTO tship_edi (ReferenceNo, tship_dec_no, TranshipmentType, ProcessingIndicator, ApplicantTaxno, ApplicantNameTH, ApplicantAddress, " &
                 "ApplicantDistrict, ApplicantSubprovince, ApplicantProvince, ApplicantPostcode, JOBNO) " &
                 "VALUES ('" & ref & "', '" & decNo & "', '" & type & "', '28', 'RPTAX9', 'RPT APPLICANT', '1 RPT LANE', 'RPT DISTRICT', 'RPT SUB', 'RPT PROV', '10500', 'JOB7')")
        App.Exec("INSERT INTO tship_imp_edi (ReferenceNo, ItemNo, Seq, bl_no, bl_no_ex, mbl_no, ModeofTransport, VesselName, POD, ArrivalDate, Package, PackageUnit, " &
                 "GrossWeight, GrossWeightUnit, ShippingMarks, OriginCountry, ShedNo) " &
                 "VALUES ('" & ref & "', '1', 1, 'HBL7', 'HBL8', '', '1', 'RPT MOTHER', 'RPPOD', '2024-06-09', 7, 'PK', 70, 'KGM', 'MARKS7', 'QZ', 'RS01')")
        App.Exec("INSERT INTO tship_exp_edi (ReferenceNo, ItemNo, Seq, bl_no, bl_no_im, mbl_no, VesselName, POL, DepartureDate, Package, PackageUnit, GrossWeight, " &
                 "GrossWeightUnit, DestinationCountry, ShedNo) " &
                 "VALUES ('" & ref & "', '1', 1, 'HBL8', 'HBL7', 'MBL8', 'RPT FEEDER', 'RPPOL', '2024-06-12', 7, 'PK', 70, 'KGM', 'QY', 'RS02')")
        ' Tariff 84713000 with statistical code 000 matches the REFTRS row, giving 000/C62. The
        ' value 1234.5 USD is what the header shows as 1,234.50  USD.
        App.Exec("INSERT INTO tship_bl_edi (ReferenceNo, ItemNo, TariffCode, StatisticalCode, GoodsDescEN, GoodsDescTH, InvoiceValueForeign, InvoiceCurrencyCode, Remark, active_status) " &
                 "VALUES ('" & ref & "', '1', '84713000', '000', 'LAPTOP', 'RPT TH DESC', 1234.5, 'USD', 'REMARK7', '1')")
        ' Two permits for the same item, which the report joins with a comma.
        For Each permit In {"PERMIT1", "PERMIT2"}
            App.Exec("INSERT INTO tship_permit_edi (ReferenceNo, ItemNo, PermitNo) VALUES ('" & ref & "', '1', '" & permit & "')")
        Next
    End Sub

    Private Shared Function OpenTship(ByVal ref As String, ByVal type As String) As Frm_TSHIPReport
        ' The form is shown and previewed inside UI.RunGet, which hands back the default instance.
        Return UI.RunGet(Function()
                             sReferenceNo = ref        ' as frmTSHIP's Print button does
                             sTrantype = type
                             Dim frm = Global.ZenneLin.My.MyProject.Forms.Frm_TSHIPReport
                             frm.Show()
                             ' This form previews with btPreview, not Button1.
                             frm.btPreview.PerformClick()
                             Return frm
                         End Function)
    End Function

    <Fact>
    Public Sub TSHIPReportShowsItemsWithBarcode()
        Const ref = "RPTS00000001"
        Tship(ref, "TS6701234567", "1")
        Dim frm As Frm_TSHIPReport = Nothing
        Try
            frm = OpenTship(ref, "1")
            Assert.Equal("TransshipmentReport.rpt", Layout(frm))
            Dim head = Rows(Of tship_ediRow)(frm, "ZenneLin_tship_ediRow").Single()
            Assert.Equal("TS6701234567", Decode(head.barcode))
            ' The address joins only the street and district fields; the sub-province, province
            ' and post code are not part of it.
            Assert.Equal({"RPT APPLICANT", "1 RPT LANE RPT DISTRICT", "1,234.50  USD", "JOB7"}, {head.ApplicantNameEN, head.ApplicantAddress, head.Amt, head.Jobno})
            Dim item = Rows(Of tship_bl_edi)(frm, "ZenneLin_tship_bl_edi").Single()
            Assert.Equal("ใบตราส่งของถ่ายลำ (ต้นทาง) เลขที่ HBL7", item.bl_no_im)
            Assert.Equal("ใบตราส่งของถ่ายลำ (ปลายทาง) เลขที่ MBL8/HBL8", item.bl_no_ex)
            ' Dates here read day-month-year with dashes, e.g. 09-06-2024, unlike the slashed
            ' dates of the manifests.
            Assert.Equal({"RPPOD - RPT DISCHARGE PORT", "RS01 RPT SHED ONE", "QZ ( RPT ORIGIN LAND )", "09-06-2024"},
                         {item.POD_im, item.shedno_im, item.OriginCountry, item.ArrivalDate_im})
            Assert.Equal({"RPPOL - RPT LOAD PORT", "RS02 RPT SHED TWO", "QY ( RPT DESTINATION LAND )", "12-06-2024", "KGM"},
                         {item.POL_ex, item.shedno_ex, item.DestinationCountry, item.DepartureDate_ex, item.GrossWeightU_ex})
            ' The goods line joins the English and second descriptions with " , ". The two permits
            ' come through in ModeofTransport_ex.
            Assert.Equal({"LAPTOP , RPT TH DESC", "000/C62", "REMARK7", "PERMIT1, PERMIT2"}, {item.GoodsDescEN, item.Statistic, item.Remark, item.ModeofTransport_ex})

            Dim export = ExcelFile(ref & "_Transshipment_Manifest.xls")
            UI.Run(Sub() frm.btExcel.PerformClick())
            ' The outward master and house bill numbers are joined with a slash, as in bl_no_ex.
            Assert.Contains("MBL8/HBL8", IO.File.ReadAllText(export))
        Finally
            UI.Run(Sub() If frm IsNot Nothing Then frm.Close())
        End Try
    End Sub

    ' Any transhipment type but 1 is a transit: TransitReport.rpt, exported as <ref>_Transit_Manifest.xls.
    <Fact>
    Public Sub TSHIPReportTransitLayout()
        Const ref = "RPTS00000002"
        ' Type 2, so the form takes the transit path.
        Tship(ref, "TS6709999999", "2")
        Dim frm As Frm_TSHIPReport = Nothing
        Try
            frm = OpenTship(ref, "2")
            Assert.Equal("TransitReport.rpt", Layout(frm))
            Dim export = ExcelFile(ref & "_Transit_Manifest.xls")
            UI.Run(Sub() frm.btExcel.PerformClick())
            ' Only the file's presence under the transit name is checked.
            Assert.True(IO.File.Exists(export))
        Finally
            UI.Run(Sub() If frm IsNot Nothing Then frm.Close())
        End Try
    End Sub
End Class
