Imports System.IO
Imports System.Xml
Imports ZenneLin

' Issue 5: eman.XML_Converter.GenFlateToXML. A document saved in its form and exported as its flat file
' becomes XML in the sent folder when its type is ticked in Send & Receive; that XML, read by Import File's
' "XML File" layout, gives back the document's values. CANCEL and RMMAN have no reader in the program:
' their XML is read here with XmlDocument. The steps are those of the document forms' tests (ManifestSteps
' for MMAN and CLIS, DocFormSteps for the others, named where both have one).
Public Class XmlConverterTests
    Inherits ManifestSteps

    Private Const AGENT As String = "ZLXAG"
    Private Const AGENT_TAX As String = "0105500000909"
    Private Const OPER As String = "ZLXOP"
    Private Const OPER_TAX As String = "0105500000919"
    ''' <summary>
    ''' The master name is Thai text, so the test checks that non-ASCII text survives the flat file,
    ''' the XML and the import unchanged.
    ''' </summary>
    Private Const MASTER_TH As String = "กัปตันวิชัย ทะเลงาม"
    ''' <summary>
    ''' The counter is Shared because xUnit makes a new instance for each test. Shared keeps every
    ''' WorkDir call in a run on a new numbered folder, so copied XML files never overwrite each
    ''' other.
    ''' </summary>
    Private Shared n As Integer = 0

    ' The vessel schedule (frmCusrep, import): Thai master name, ports, berth, weight, arrival.
    <Fact>
    Public Sub CusrepScheduleComesBackFromItsXml()
        Dim arrival As New Date(2032, 3, 4, 6, 30, 0)
        ' NewDocument runs first: it starts the program, clears sReferenceNo and removes the
        ' callsign's old documents, so the lookups below find only this test's rows.
        NewDocument("ZLX01")
        Port("THZXA", "ZLX PORT") : Port("SGZXB", "ZLX LAST") : Port("HKZXC", "ZLX NEXT")
        Berth("ZXB1", "ZLX BERTH")
        ' Processing indicator "23" is the import schedule that the Vessel button finds. The empty
        ' last argument leaves the schedule without a received control number.
        DocFormSteps.VesselRow(900501, "ZLX01", "X501S", arrival, "23", "THZXA", AGENT, AGENT_TAX, "")
        Dim f = App.OpenFromMenu(Of frmCusrep)(App.Main.VesselScheduleToolStripMenuItem1)
        OnSelectVessel(arrival, "X501S")
        UI.Run(Sub()
                   f.btnVessel.PerformClick()
                   PickFromList(f.cbModTran, "1 |")
                   Raise(f.cbModTran, "Leave")
                   f.txMaster.Text = MASTER_TH
                   TypeAndLeave(f.txLastport, "SGZXB")
                   TypeAndLeave(f.txNextport, "HKZXC")
                   TypeAndLeave(f.txBerthNo, "ZXB1")
                   TypeAndLeave(f.txGWeight, "12500.5")
                   TypeAndLeave(f.cbUnit, "KGM")
                   f.btnSave.PerformClick()
               End Sub)
        ' Export checks that a 13-character reference was saved and that the flat file starts with
        ' it, then closes the form.
        Dim sRef = Export(f, "cusrep_xml_file", Sub() f.btnExport.PerformClick())

        Dim sXml = SendToXml(Function(s) s.chkVSED, "VSED", sRef)
        ' The first argument chooses the document in Import File: 0 for the schedule, 1 for
        ' SAOPER, 2 for MMAN and 3 for CLIS, as used across these tests.
        Dim g = ImportXml(0, sXml)
        Assert.Equal({"ZLX01", "23", AGENT_TAX, "000001", "1", "11", "ZLX01 VESSEL", MASTER_TH, "TH", "12,000", "5,400.000", "8,600.000", "9123456"}, P10.Cols(g(0).Rows(0), 0, 13))
        Assert.Equal({"X501S", "THZXA", "2032-03-04 06:30:00", "ZXB1", "SGZXB", "HKZXC"}, P10.Cols(g(1).Rows(0), 0, 6))
        Assert.Equal({"12,500.500", "KGM", "Y"}, {g(1).Rows(0)(9), g(1).Rows(0)(10), g(1).Rows(0)(12)})
    End Sub

    ' The ship agent operator report (frmSOAMAN_ex, export): received control number, company, agent,
    ' one container operator line with its counts, weight and packages.
    <Fact>
    Public Sub SaoperReportComesBackFromItsXml()
        Dim arrival As New Date(2032, 3, 5, 22, 0, 0)
        NewDocument("ZLX02")
        Dim company = ProfileCompany()
        Port("THZXA", "ZLX PORT")
        ' The package unit is deleted and re-inserted, so the row exists exactly once whatever an
        ' earlier run left behind.
        App.Exec("Delete From RFPKG Where G_UNITC = 'ZX'")
        Assert.True(App.Exec("Insert Into RFPKG (G_UNITC, G_UNITN) Values ('ZX','ZLX PACKAGE')"))
        DocFormSteps.VesselRow(900502, "ZLX02", "X502N", arrival, "22", "THZXA", AGENT, AGENT_TAX, "ZLXRCV0000502")
        Dim f = App.OpenFromMenu(Of frmSOAMAN_ex)(App.Main.ShipAgentOperatorToolStripMenuItem1)
        OnSelectVessel(arrival, "X502N")
        UI.Run(Sub()
                   f.btVessel.PerformClick()
                   PickFromList(f.cbOperator, "ZLX CONTAINER OPERATOR")
                   ' The operator combo fills the operator's tax id and branch in its LostFocus
                   ' handler, not Leave, so that event is raised instead.
                   Raise(f.cbOperator, "LostFocus")
                   TypeAndLeave(f.txGross, "2500.75")
                   TypeAndLeave(f.cbGUnit, "KGM")
                   TypeAndLeave(f.txPackage, "120")
                   PickFromList(f.cbPUnit, "ZX")
                   Raise(f.cbPUnit, "Leave")
                   TypeAndLeave(f.txNOHbl, "3")
                   TypeAndLeave(f.txNOCont, "2")
                   f.btSave.PerformClick()
               End Sub)
        Dim sRef = Export(f, "mman_xml_file", Sub()
                                                  ' Button10 is clicked before Export within the same
                                                  ' step. The Export step needs it to have run first.
                                                  f.Button10.PerformClick()
                                                  f.btExport.PerformClick()
                                              End Sub)

        Dim sXml = SendToXml(Function(s) s.chkSAOMAN, "SAOPER", sRef)
        Dim g = ImportXml(1, sXml)
        Assert.Equal({"X502N", "ZLX02", "ZLXRCV0000502", "", company, "000000", AGENT_TAX, "000001", "2032-03-05 00:00:00", "THZXA"}, P10.Cols(g(0).Rows(0), 0, 10))
        ' The operator line carries the picked operator's tax id and branch, then the house and
        ' container counts. The gross of 2500.75 comes back as "2,500.750".
        Assert.Equal({OPER_TAX, "000009", "3", "2", "2,500.750", "KGM", "120", "ZX", "Y"}, P10.Cols(g(1).Rows(0), 0, 9))
    End Sub

    ' The master sea cargo manifest (frmMMAN, import): one bill with its ports, shed, weight, measurement,
    ' packages, the three parties picked from the customer master, goods, marks and one container.
    <Fact>
    Public Sub MmanManifestComesBackFromItsXml()
        Dim arrival As New Date(2032, 3, 7, 6, 0, 0)
        NewDocument("ZLX03")
        Port("THZXA", "ZLX PORT") : Port("CNZXD", "ZLX LOADING")
        Shed("ZXS1", "ZLX SHED")
        LookupCode("cargo_type", "CARGOTYPE_CODE", "CARGOTYPE_DESC", "1", "General Cargo")
        LookupCode("cargo_movement", "CARGOMOVE_CODE", "CARGOMOVE_DESC", "3", "FCL/FCL")
        Customer("ZXSHP1", "S", "ZLX SHIPPER CO", "1 HARBOUR RD", "CN")
        Customer("ZXCNE1", "C", "ZLX CONSIGNEE CO", "2 SILOM RD", "TH")
        Customer("ZXNTF1", "N", "ZLX NOTIFY CO", "3 SATHORN RD", "TH")
        DocFormSteps.VesselRow(900503, "ZLX03", "X503S", arrival, "23", "THZXA", AGENT, AGENT_TAX, "ZLXRCV0000503")
        Dim f = App.OpenFromMenu(Of frmMMAN)(App.Main.MasterSeaCargoToolStripMenuItem)
        OnSelectVessel(arrival, "X503S")
        ' Handlers are queued before the step because these dialogs open modally inside it. The UI
        ' timer hands each dialog the next handler for its class name, once, in order.
        UI.OnDialog("FrmMMAN_S_C_N_A_Pre", Sub(d)
                                               ' Each party is chosen by selecting its customer row
                                               ' by code in column 4 and clicking the button for
                                               ' that party. btOk is clicked only after all three.
                                               SelectRow(Lv(d, "lsCustomer"), 4, "ZXSHP1") : Click(d, "Button1")
                                               SelectRow(Lv(d, "lsCustomer"), 4, "ZXCNE1") : Click(d, "Button2")
                                               SelectRow(Lv(d, "lsCustomer"), 4, "ZXNTF1") : Click(d, "Button3")
                                               Click(d, "btOk")
                                           End Sub)
        UI.OnDialog("frmRichTextBox", Sub(d)
                                          Ctl(d, "rtbGoods").Text = "800 BAGS OF RICE"
                                          Click(d, "btOk")
                                      End Sub)
        UI.OnDialog("frmMarkNo", Sub(d)
                                     Ctl(d, "rtbMark").Text = "ZLX/RICE 1-800"
                                     Click(d, "btOk")
                                 End Sub)
        UI.Run(Sub()
                   Click(f, "btVessel")
                   ' The header is saved before Add, so the bill is added under a saved document.
                   Click(f, "btHSave")
                   Click(f, "btAdd")
                   Ctl(f, "txBLNo").Text = "ZXBL50301"
                   Ctl(f, "txPOL").Text = "CNZXD"
                   Ctl(f, "txPOD").Text = "THZXA"
                   Ctl(f, "txDel").Text = "THZXA"
                   TypeAndLeave(Ctl(f, "txGross"), "20480.25")
                   Ctl(f, "cbGUnit").Text = "KGM"
                   TypeAndLeave(Ctl(f, "txMeasure"), "33.5")
                   Ctl(f, "cbMUnit").Text = "MTQ"
                   TypeAndLeave(Ctl(f, "txPackage"), "800")
                   Ctl(f, "cbPUnit").Text = "BG"
                   Ctl(f, "cbShed").Text = "ZXS1"
                   PickValue(Cbo(f, "cbCargoType"), "1")
                   PickValue(Cbo(f, "cbMovement"), "3")
                   Click(f, "btShipper")
                   Click(f, "btGoods")
                   Click(f, "btMark")
                   Ctl(f, "txContainerNo").Text = "ZLXU5030101"
                   Ctl(f, "cbConStatus").Text = "FCL"
                   Ctl(f, "txRackInd").Text = "N"
                   PickValue(Cbo(f, "cbSCargoType"), "1")
                   ' The container is added as a sub line with btnAddSub before btSave, so the
                   ' save writes the bill and its container together.
                   Click(f, "btnAddSub")
                   Click(f, "btSave")
               End Sub)
        Dim sRef = Export(f, "hman_xml_file", Sub()
                                                  ' Only the bill ticked in column 1 of lsMMAN is
                                                  ' exported, so the flat file holds this one bill.
                                                  Tick(Lv(f, "lsMMAN"), 1, "ZXBL50301")
                                                  Click(f, "btExport")
                                              End Sub)

        Dim g = ImportXml(2, SendToXml(Function(s) s.chkMMAN, "MMAN", sRef))
        Assert.Equal({"X503S", "ZLX03", "ZLXRCV0000503", "", AGENT_TAX, "000001", AGENT_TAX, "000001", "2032-03-07 00:00:00"}, P10.Cols(g(0).Rows(0), 0, 9))
        Dim b = g(1).Rows(0)
        Assert.Equal({"ZXBL50301", "20,480.250", "KGM", "33.500", "MTQ", "800", "BG", "CNZXD", "THZXA", "THZXA", "ZXS1", "ZLX SHIPPER CO"}, P10.Cols(b, 0, 12))
        Assert.Equal({"CN", "ZLX CONSIGNEE CO", "TH", "ZLX NOTIFY CO", "TH"}, P10.Cols(b, "col20", "col21", "col29", "col30", "col38"))
        ' The parties' addresses (from the customer master) travel in their full name and address.
        Assert.Equal({"ZLX SHIPPER CO 1 HARBOUR RD DISTRICT SUBPROV PROVINCE 10110 CN", "ZLX CONSIGNEE CO 2 SILOM RD DISTRICT SUBPROV PROVINCE 10110 TH",
                      "ZLX NOTIFY CO 3 SATHORN RD DISTRICT SUBPROV PROVINCE 10110 TH"}, P10.Cols(b, "col70", "col71", "col72"))
        Assert.Equal({"ZLX/RICE 1-800", "800 BAGS OF RICE", "3", "1", "Y"}, P10.Cols(b, "col49", "col50", "col51", "col52", "col69"))
        Assert.Equal(1, g(2).Rows.Count)
        ' The container row ends with its bill number, which ties it to the bill in g(1).
        Assert.Equal({"ZLXU5030101", "FCL", "N", "1", "", "", "Y", "ZXBL50301"}, P10.Cols(g(2).Rows(0), 0, 8))
    End Sub

    ' The container list (frmCLIS, import): one container with its operator, ports, shed, stowage, size
    ' and type, status, weight and commodity, and its two racks.
    <Fact>
    Public Sub ClisListComesBackFromItsXml()
        Dim arrival As New Date(2032, 3, 8, 6, 0, 0)
        NewDocument("ZLX04")
        Port("THZXA", "ZLX PORT") : Port("CNZXD", "ZLX LOADING")
        Shed("ZXS1", "ZLX SHED")
        If Scalar("Select count(*) From container_status Where STATUS = 'Z'") = "0" Then
            Assert.True(App.Exec("Insert Into container_status (STATUS, STATUS_DESC, seq_no) Values ('Z','ZL FULL LOAD','91')"))
        End If
        DocFormSteps.VesselRow(900504, "ZLX04", "X504S", arrival, "23", "THZXA", AGENT, AGENT_TAX, "ZLXRCV0000504")
        Dim f = App.OpenFromMenu(Of frmCLIS)(App.Main.ContainerListToolStripMenuItem1)
        OnSelectVessel(arrival, "X504S")
        UI.Run(Sub()
                   Click(f, "btVessel")
                   Click(f, "btHSave")
                   Click(f, "btAdd")
                   Ctl(f, "txContainerNo").Text = "ZLXU5040101"
                   Ctl(f, "cbOperator").Text = OPER_TAX
                   Ctl(f, "txOptBranch").Text = "000009"
                   Ctl(f, "txPOL").Text = "CNZXD"
                   Ctl(f, "txOrigin").Text = "CNZXD"
                   Ctl(f, "txPOD").Text = "THZXA"
                   Ctl(f, "txDel").Text = "THZXA"
                   Ctl(f, "cbShed").Text = "ZXS1"
                   Ctl(f, "txStowage").Text = "0140506"
                   Ctl(f, "cbContSizeType").Text = "22G1"
                   PickValue(Cbo(f, "cbContStatus"), "91")
                   TypeAndLeave(Ctl(f, "txGross"), "18250.5")
                   Ctl(f, "cbGUnit").Text = "KGM"
                   Ctl(f, "txCommodity").Text = "FROZEN SHRIMP"
                   Click(f, "btRackDetail")
                   ' Each rack's number, weight and description are typed and then added with
                   ' btnAddSub, so the container has two rack lines before btSave.
                   For Each r In {({"R1", "20.5", "ZLX RACK ONE"}), ({"R2", "640", "ZLX RACK TWO"})}
                       Ctl(f, "txRackNo").Text = r(0)
                       Ctl(f, "txtContWt").Text = r(1)
                       Ctl(f, "txRackDesc").Text = r(2)
                       Click(f, "btnAddSub")
                   Next
                   Click(f, "btSave")
               End Sub)
        Dim sRef = Export(f, "baplie_xml_file", Sub()
                                                    Tick(Lv(f, "lsCLIS"), 1, "ZLXU5040101")
                                                    Click(f, "btExport")
                                                End Sub)

        Dim g = ImportXml(3, SendToXml(Function(s) s.chkCLIS, "CLIS", sRef))
        Assert.Equal({"X504S", "ZLX04", "ZLXRCV0000504", "", AGENT_TAX, "000001"}, P10.Cols(g(0).Rows(0), 0, 6))
        Dim c = g(1).Rows(0)
        Assert.Equal({"ZLXU5040101", OPER_TAX, "000009", "CNZXD", "CNZXD", "THZXA", "THZXA", "ZXS1"}, P10.Cols(c, 0, 8))
        Assert.Equal({"0140506", "22G1", "Z", "FROZEN SHRIMP", "18,250.500", "KGM", "Y"}, P10.Cols(c, "col11", "col14", "col16", "col28", "col29", "col30", "col32"))
        Assert.Equal({"R1", "ZLX RACK ONE", "20.500", "N"}, P10.Cols(g(2).Rows(0), 0, 4))
        ' Rack weights get three decimals: 20.5 becomes "20.500" and 640 becomes "640.000". The
        ' first rack's row ends in "N" and the second's in "Y".
        Assert.Equal({"R2", "ZLX RACK TWO", "640.000", "Y"}, P10.Cols(g(2).Rows(1), 0, 4))
    End Sub

    ' A cancellation (frmCancel) of the second operator line of an accepted SAOPER report: its flat file
    ' becomes the CANMAN XML when Cancel Manifest is ticked in Send & Receive.
    <Fact>
    Public Sub CancelOfAnOperatorLineIsInItsXml()
        NewDocument("ZLX05")
        Dim company = ProfileCompany()
        SaoperSource("ZLXSA00000005", "ZLX05", "ZLXRCV0000505")
        Dim f = App.OpenFromMenu(Of frmCancel)(App.Main.CancelManifestToolStripMenuItem1)
        OnSelectData("ZLXSA00000005")
        UI.Run(Sub()
                   App.Pick(f.cbDoctype, f.cbDoctype.Items.IndexOf("SAOPER"))
                   Raise(f.cbDoctype, "Leave")
                   f.btSelect.PerformClick()
                   ' Items(1) is the second operator line from SaoperSource. The XML is therefore
                   ' expected to hold one GoodsShipment, with the container operator's tax id and
                   ' branch.
                   f.lsCancel.Items(1).Checked = True
                   f.btSave.PerformClick()
               End Sub)
        Dim sRef = Export(f, "cancel_xml_file", Sub() f.btExport.PerformClick())

        Dim ns As XmlNamespaceManager = Nothing
        Dim x = LoadXml(SendToXml(Function(s) s.chkCMAN, "CANMAN", sRef), ns)
        ' V reads one element's text under the root. A missing element makes SelectSingleNode
        ' return Nothing, so InnerText throws and the test fails there.
        Dim V = Function(p As String) x.SelectSingleNode("/c:CustomsCancelManifest/" & p, ns).InnerText
        Assert.Equal({sRef, "SAOPER", company, "ZLXRCV0000505", "THZXA", AGENT_TAX, "000001", "ZLXMLUSER"},
                     {V("c:DocumentControl/c:ReferenceNumber"), V("c:DocumentControl/c:DocumentType"), V("c:DocumentControl/c:CompanyInfo/c:TaxNumber"),
                      V("c:DocumentControl/c:ReceivedControlNumber"), V("c:DocumentControl/c:DischargeLoadPort"), V("c:DocumentControl/c:ShipAgentInfo/c:TaxNumber"),
                      V("c:DocumentControl/c:ShipAgentInfo/c:Branch"), V("c:DocumentControl/c:RegistrationID")})
        Assert.Equal(1, x.SelectNodes("/c:CustomsCancelManifest/c:GoodsShipment", ns).Count)
        Assert.Equal({OPER_TAX, "000009"}, {V("c:GoodsShipment/c:ContainerOperatorInfo/c:TaxNumber"), V("c:GoodsShipment/c:ContainerOperatorInfo/c:Branch")})
        ' The reference the cancel form handed on is cleared, as NewDocument also does at the
        ' start.
        modGParam.sReferenceNo = ""
    End Sub

    ' An amendment (Change Manifest, frmSHBE) of an accepted SAOPER report: the operator line to be
    ' changed, with its reason, written by Export XML Data.
    <Fact>
    Public Sub ChangeManifestAmendmentIsInItsXml()
        NewDocument("ZLX06")
        Dim company = ProfileCompany()
        SaoperSource("ZLXSA00000006", "ZLX06", "ZLXRCV0000506")
        Dim sDir = WorkDir()
        Dim sXmlDir = Path.Combine(sDir, "xml")
        P8C.WithProfile(company, "ZLXMLUSER", Path.Combine(sDir, "RMMAN95.TXT"), sXmlDir,
            Sub()
                Dim f = P8C.Open()
                Dim sRef = P8C.SelectDocument(f, "SAOPER", "ZLXSA00000006")
                UI.Run(Sub()
                           P8C.ClickRow(f.lsDetail, 1)
                           P8C.SetAction(f, "C  |  ขอแก้ไข")
                           ' The reason is added, and the change saved, before row 1 is ticked.
                           ' Export XML Data then writes only the ticked line.
                           P8C.AddReason(f, "01", "R001")
                           f.btSave.PerformClick()
                           f.lsDetail.Items(1).Checked = True
                           f.btExXMLData.PerformClick()
                           f.Close()
                       End Sub)
                Dim aXml = Directory.GetFiles(sXmlDir, "ebxml_RMMAN_" & sRef & "_*_TCD.xml")
                Assert.True(aXml.Length = 1, "no RMMAN XML: " & UI.AllMessages())
                Dim ns As XmlNamespaceManager = Nothing
                Dim x = LoadXml(aXml(0), ns)
                Dim V = Function(p As String) x.SelectSingleNode("/c:CustomsChangeManifest/" & p, ns).InnerText
                ' The voyage X506N and the berth date's day 06 follow from the callsign's last
                ' digit in SaoperSource. The berth date carries no time.
                Assert.Equal({sRef, company, "SAOPER", "1", "THZXA", "ZLXRCV0000506", "ZLX STAR", "X506N", "2032-03-06", AGENT_TAX, "ZLXMLUSER"},
                             {V("c:DocumentControl/c:ReferenceNumber"), V("c:DocumentControl/c:CompanyInfo/c:TaxNumber"), V("c:DocumentControl/c:DocumentType"),
                              V("c:DocumentControl/c:ModeOfTransport"), V("c:DocumentControl/c:DischargeLoadPort"), V("c:DocumentControl/c:ReceivedControlNumber"),
                              V("c:DocumentControl/c:VesselName"), V("c:DocumentControl/c:VoyageNumber"), V("c:DocumentControl/c:BerthDate"),
                              V("c:DocumentControl/c:ShipAgentInfo/c:TaxNumber"), V("c:DocumentControl/c:RegistrationID")})
                Assert.Equal(1, x.SelectNodes("/c:CustomsChangeManifest/c:GoodsShipment", ns).Count)
                ' NumberOfHouse 3 is the no_hbl of the second operator line written by
                ' SaoperSource.
                Assert.Equal({"C", OPER_TAX, "000009", "3", "01", "R001"},
                             {V("c:GoodsShipment/c:Action"), V("c:GoodsShipment/c:ContainerOperatorInfo/c:TaxNumber"), V("c:GoodsShipment/c:ContainerOperatorInfo/c:Branch"),
                              V("c:GoodsShipment/c:NumberOfHouse"), V("c:GoodsShipment/c:ReasonInfo/c:Type"), V("c:GoodsShipment/c:ReasonInfo/c:Code")})
            End Sub)
    End Sub

    ' ---- steps ----

    ' A SAOPER report accepted by customs (as Send & Receive leaves it), in port THZXA, with two operator
    ' lines: the agent (1 house) and the container operator (3 houses).
    Private Sub SaoperSource(ByVal sRef As String, ByVal cs As String, ByVal rcv As String)
        Port("THZXA", "ZLX PORT")
        ' Right(cs, 1) picks the day of the month and the voyage: "ZLX06" gives day 06, voyage
        ' "X506N" and seq_no 99056. A callsign must therefore end in a digit from 1 to 9.
        Dim day = "2032-03-0" & Right(cs, 1) & " 08:00:00"
        ' Bill lines are deleted before their header row; the two inserts then add them back in
        ' the reverse order.
        App.Exec("Delete From mman_bl_edi Where reference_no = '" & sRef & "'")
        App.Exec("Delete From mman_edi Where reference_no = '" & sRef & "'")
        Assert.True(App.Exec("Insert Into mman_edi (seq_no, reference_no, received_ctrn_no, processing_indicator, voyage, callsign, arrival_date, port_of_discharge, " &
                             "shipagent_code, shipagent_tax_id, shipagent_branch, company_tax_no, edi_user_id, berth_no) Values (9905" & Right(cs, 1) & ",'" & sRef & "','" & rcv & "','23','X50" & Right(cs, 1) & "N','" &
                             cs & "','" & day & "','THZXA','" & AGENT & "','" & AGENT_TAX & "','000001','" & ProfileCompany() & "','ZLXMLUSER','B01')"))
        ' Each tuple is the line's seq and priority number, tax id, branch and number of houses.
        ' Every line is written with label_status 'A', as accepted.
        For Each l In {Tuple.Create(1, AGENT_TAX, "000001", 1), Tuple.Create(2, OPER_TAX, "000009", 3)}
            Assert.True(App.Exec("Insert Into mman_bl_edi (seq_no, priority_no, reference_no, voyage, callsign, arrival_date, container_opt_tax_id, container_opt_branch, label_status, gwt, total_pkg, no_hbl, no_container) Values (" &
                                 l.Item1 & "," & l.Item1 & ",'" & sRef & "','X50" & Right(cs, 1) & "N','" & cs & "','" & day & "','" & l.Item2 & "','" & l.Item3 & "','A',10,1," & l.Item4 & ",1)"))
        Next
    End Sub

    ' A new document of its own callsign: no reference handed on by an earlier job, the agent and the
    ' operator in the ship agent master, the callsign's old documents gone.
    Private Sub NewDocument(ByVal cs As String)
        App.Start()
        modGParam.sReferenceNo = ""
        ShipAgent(AGENT, "ZLX SHIP AGENT", AGENT_TAX, "000002")
        ShipAgent(OPER, "ZLX CONTAINER OPERATOR", OPER_TAX, "000009")
        DocFormSteps.Callsign(cs, "ZLX STAR", AGENT)
        ' The detail rows are deleted first because the subquery finds their references through
        ' cusrep_edi. Once those header rows are gone, the details could no longer be found.
        App.Exec("Delete From cusrep_det_edi Where reference_no In (Select reference_no From cusrep_edi Where callsign = '" & cs & "')")
        App.Exec("Delete From cusrep_edi Where callsign = '" & cs & "'")
        App.Exec("Delete From mman_bl_edi Where callsign = '" & cs & "'")
        App.Exec("Delete From mman_edi Where callsign = '" & cs & "'")
        App.Exec("Delete From hman_edi Where callsign = '" & cs & "'")
        App.Exec("Delete From baplie_edi Where callsign = '" & cs & "'")
    End Sub

    ' The saved document's reference, after its form's Export wrote the profile's flat file; the form is
    ' closed.
    Private Function Export(ByVal f As Form, ByVal column As String, ByVal clickExport As Action) As String
        ' UI.Field reads txRefNo by reflection. A reference of 13 characters shows the document
        ' was saved.
        Dim sRef = UI.RunGet(Function() UI.Field(Of Control)(f, "txRefNo").Text)
        Assert.True(sRef.Length = 13, "not saved: " & UI.AllMessages())
        Dim flat = DocFormSteps.FlatFile(column)
        UI.ClearMessages()
        UI.Run(Sub()
                   clickExport()
                   f.Close()
               End Sub)
        Assert.True(File.Exists(flat), "no flat file: " & UI.AllMessages())
        ' The first 13 characters of the flat file's first line must be the saved reference.
        Assert.Equal(sRef, Trim(Mid(ReadFlat(flat)(0), 1, 13)))
        Return sRef
    End Function

    ' Send & Receive opened from its menu item, the document type ticked: returns a copy of the XML it
    ' wrote for Customs into the sent folder (closing the form deletes that folder's XML files).
    Private Function SendToXml(ByVal box As Func(Of SendReceive, CheckBox), ByVal sName As String, ByVal sRef As String) As String
        Dim f = App.OpenFromMenu(Of SendReceive)(App.Main.SendReceiveToolStripMenuItem)
        UI.ClearMessages()
        ' Ticking the box inside a UI step makes Send & Receive write the XML. Exactly one file
        ' matching the type, the reference and TCD is expected.
        UI.Run(Sub() box(f).Checked = True)
        Dim aXml = Directory.GetFiles(Path.Combine(UI.AppDir, "XML", "Out"), "ebxml_" & sName & "_" & sRef & "_*_TCD.xml")
        Assert.True(aXml.Length = 1, "no XML for Customs in the sent folder: " & UI.AllMessages())
        Dim sCopy = Path.Combine(WorkDir(), Path.GetFileName(aXml(0)))
        File.Copy(aXml(0), sCopy)
        UI.Run(Sub() f.Close())
        Return sCopy
    End Function

    ' Import File, "XML File" layout: the header, detail and sub-detail grids' tables.
    Private Function ImportXml(ByVal iDoc As Integer, ByVal sXml As String) As DataTable()
        Dim f = P10.OpenImport()
        UI.ClearMessages()
        P10.Import(f, iDoc, sXml, f.rbXMLFile)
        ' The grids' tables are copied before the form is closed. A grid with no DataTable gives
        ' an empty table, so the indexing below still works.
        Dim g = UI.RunGet(Function() {f.dghead, f.dgdetail, f.dgsdetail}.Select(Function(d) If(TryCast(d.DataSource, DataTable), New DataTable).Copy()).ToArray())
        P10.Close(f)
        Assert.True(g(0).Rows.Count = 1, "no header read: " & UI.AllMessages())
        Return g
    End Function

    ' XML written by the program, as an XmlDocument, with the prefix "c" for its namespace.
    Private Function LoadXml(ByVal sXml As String, ByRef ns As XmlNamespaceManager) As XmlDocument
        Dim x As New XmlDocument
        x.Load(sXml)
        ns = New XmlNamespaceManager(x.NameTable)
        ' The XPath in these tests uses the prefix c, bound here to the root's namespace, because
        ' XPath with no prefix does not match elements in a default namespace.
        ns.AddNamespace("c", x.DocumentElement.NamespaceURI)
        Return x
    End Function

    Private Function WorkDir() As String
        n += 1
        ' For example, the third call in a run returns the folder p5work\3 under the program's
        ' directory, created if missing.
        Dim sDir = Path.Combine(UI.AppDir, "p5work", n.ToString)
        Directory.CreateDirectory(sDir)
        Return sDir
    End Function
End Class
