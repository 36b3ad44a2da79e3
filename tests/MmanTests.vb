Imports ZenneLin

' Job 12: Master Sea Cargo MMAN, import (frmMMAN, processing 23) and export (frmMMAN_ex, 22), with
' its party picker, goods and marks editors, bulk updates, freight, re-sequence and outputs.
Public Class MmanTests
    Inherits ManifestSteps

    Private Const AGENT As String = "ZLMMAG"
    Private Const AGENT_TAX As String = "0105500000303"
    Private Const GOODS As String = "500 CARTONS OF CANNED TUNA"
    Private Const MARKS As String = "ZL/MARKS NO.1-500"

    ' The masters a Master Sea Cargo refers to and the vessel schedule it starts from.
    Private Sub Arrange(ByVal cs As String, ByVal seq As Integer, ByVal voy As String, ByVal arrival As Date, ByVal proc As String)
        App.Start()
        ShipAgent(AGENT, "ZL MMAN AGENT", AGENT_TAX, "000003")
        Callsign(cs, "ZL MMAN STAR", AGENT)
        Port("THZMA", "ZL MMAN BANGKOK")
        Port("CNZMB", "ZL MMAN SHANGHAI")
        Shed("ZMS1", "ZL MMAN SHED")
        LookupCode("cargo_type", "CARGOTYPE_CODE", "CARGOTYPE_DESC", "1", "General Cargo")
        LookupCode("cargo_type", "CARGOTYPE_CODE", "CARGOTYPE_DESC", "2", "Dangerous Cargo")
        LookupCode("cargo_movement", "CARGOMOVE_CODE", "CARGOMOVE_DESC", "3", "FCL/FCL")
        Customer("ZMSHP1", "S", "ZL SHIPPER CO", "1 HARBOUR RD", "CN")
        Customer("ZMCNE1", "C", "ZL CONSIGNEE CO", "2 SILOM RD", "TH")
        Customer("ZMNTF1", "N", "ZL NOTIFY CO", "3 SATHORN RD", "TH")
        App.Exec("Delete From hman_edi Where callsign = '" & cs & "'")
        ' A form opened from the menu loads the reference another screen left in sReferenceNo (Print
        ' leaves it set); these tests start from a blank form.
        sReferenceNo = ""
        FlatFolder("hman_xml_file", "Txt/MMAN95.TXT")
        VesselRow(seq, cs, voy, arrival, proc, AGENT, AGENT_TAX, "RCV" & voy)
    End Sub

    ' Select Vessel and Save Header, as a person starts a Master Sea Cargo; returns its reference.
    Private Function SaveHeader(ByVal f As Form, ByVal arrival As Date, ByVal voy As String) As String
        OnSelectVessel(arrival, voy)
        UI.ClearMessages()
        UI.Run(Sub()
                   Click(f, "btVessel")
                   Assert.Equal(voy, Ctl(f, "txVoy").Text)
                   Assert.Equal(AGENT_TAX, Ctl(f, "cbOperator").Text)
                   Click(f, "btHSave")
               End Sub)
        Assert.Contains("Save Header Success", UI.AllMessages())
        Dim refNo = UI.RunGet(Function() Ctl(f, "txRefno").Text)
        Assert.StartsWith("AAAA", refNo)
        Return refNo
    End Function

    ' One B/L as a person enters it: Add, ports, weights, package, shed, cargo type and movement, the
    ' three parties through the "..." picker, goods and marks through their editors, one container;
    ' Save.
    Private Sub EnterBL(ByVal f As Form, ByVal bl As String, ByVal cont As String)
        UI.OnDialog("FrmMMAN_S_C_N_A_Pre", Sub(d)
                                               Dim list = Lv(d, "lsCustomer")
                                               SelectRow(list, 4, "ZMSHP1") : Click(d, "Button1")
                                               SelectRow(list, 4, "ZMCNE1") : Click(d, "Button2")
                                               SelectRow(list, 4, "ZMNTF1") : Click(d, "Button3")
                                               Click(d, "btOk")
                                           End Sub)
        UI.OnDialog("frmRichTextBox", Sub(d)
                                          Ctl(d, "rtbGoods").Text = GOODS
                                          Click(d, "btOk")
                                      End Sub)
        UI.OnDialog("frmMarkNo", Sub(d)
                                     Ctl(d, "rtbMark").Text = MARKS
                                     Click(d, "btOk")
                                 End Sub)
        UI.ClearMessages()
        UI.Run(Sub()
                   Click(f, "btAdd")
                   Ctl(f, "txBLNo").Text = bl
                   Ctl(f, "txPOL").Text = "CNZMB"
                   Ctl(f, "txPOD").Text = "THZMA"
                   Ctl(f, "txDel").Text = "THZMA"
                   TypeAndLeave(Ctl(f, "txGross"), "1234.5")
                   Ctl(f, "cbGUnit").Text = "KGM"
                   TypeAndLeave(Ctl(f, "txMeasure"), "12.25")
                   Ctl(f, "cbMUnit").Text = "MTQ"
                   TypeAndLeave(Ctl(f, "txPackage"), "500")
                   Ctl(f, "cbPUnit").Text = "CT"
                   Ctl(f, "cbShed").Text = "ZMS1"
                   PickValue(Cbo(f, "cbCargoType"), "1")
                   PickValue(Cbo(f, "cbMovement"), "3")
                   Click(f, "btShipper")
                   Click(f, "btGoods")
                   Click(f, "btMark")
                   Ctl(f, "txContainerNo").Text = cont
                   Ctl(f, "cbConStatus").Text = "FCL"
                   Ctl(f, "txRackInd").Text = "N"
                   PickValue(Cbo(f, "cbSCargoType"), "1")
                   Click(f, "btnAddSub")
                   Click(f, "btSave")
               End Sub)
        Assert.Contains("Save Detail Success", UI.AllMessages())
    End Sub

    ' Freight of a B/L as a person enters it: the B/L picked (bl "": the one on screen), Freight, every
    ' charge 0 USD but the total; Save.
    Private Sub SaveFreight(ByVal f As Form, ByVal bl As String, ByVal total As String)
        UI.ClearMessages()
        UI.Run(Sub()
                   If bl <> "" Then ClickRow(Lv(f, "lsMMAN"), 1, bl)
                   Click(f, "btFreight")
                   For Each charge In New String() {"Frieght", "Basic", "BAF", "CAF", "THC", "CY", "CFS"}
                       Ctl(f, "tx" & charge).Text = "0"
                       Ctl(f, "cbCurr" & charge).Text = "USD"
                   Next
                   Ctl(f, "txFrieght").Text = total
                   Click(f, "btFSave")
                   Click(f, "btFClose")
               End Sub)
        Assert.Contains("Save Frieght Success", UI.AllMessages())
    End Sub

    ' A stored freight changed and saved again is stored; the freight of a B/L just added (Add, its
    ' number, Freight, Save) is stored; the B/L renamed and saved keeps its one container and its freight
    ' under the new number (issue 32); Copy Ref. copies the freight; Delete of the copy's B/L deletes its
    ' freight (issue 29, item 8).
    Private Sub FreightSavedAgainCopiedAndDeleted(ByVal f As Form, ByVal refNo As String, ByVal bl As String)
        SaveFreight(f, bl, "75.25")
        Dim freight = Function(ref As String, b As String) Scalar("Select count(*) From hman_freight_det Where total_freight = 75.25 and bl_no = '" & b & "' and reference_no = '" & ref & "'")
        Assert.Equal("1", freight(refNo, bl))
        UI.Run(Sub()
                   Click(f, "btAdd")
                   Ctl(f, "txBLNo").Text = bl & "N"
               End Sub)
        SaveFreight(f, "", "75.25")
        Assert.Equal("1", freight(refNo, bl & "N"))
        UI.ClearMessages()
        UI.Run(Sub()
                   ClickRow(Lv(f, "lsMMAN"), 1, bl)
                   Ctl(f, "txBLNo").Text = bl & "R"
                   Click(f, "btSave")
               End Sub)
        Assert.Contains("Save Detail Success", UI.AllMessages())
        Assert.Equal({"0", "1"}, {freight(refNo, bl), freight(refNo, bl & "R")})
        Assert.Equal("1", Scalar("Select count(*) From hman_cont_det Where reference_no = '" & refNo & "' and bl_no Like '" & bl & "%'"))
        UI.Run(Sub() Click(f, "btCopyRef"))
        Dim copyRef = UI.RunGet(Function() Ctl(f, "txRefno").Text)
        Assert.Equal("1", freight(copyRef, bl & "R"))
        UI.Run(Sub()
                   ClickRow(Lv(f, "lsMMAN"), 1, bl & "R")
                   Click(f, "btDel")
               End Sub)
        Assert.Equal("0", freight(copyRef, bl & "R"))
    End Sub

    <Fact>
    Public Sub ImportMmanSavedAndReopenedFromMainscreen()
        Dim arrival As New Date(2031, 5, 3, 6, 0, 0)
        Arrange("ZLMM01", 900201, "M201S", arrival, "23")
        Dim f = App.OpenFromMenu(Of frmMMAN)(App.Main.MasterSeaCargoToolStripMenuItem)
        Dim refNo = SaveHeader(f, arrival, "M201S")
        Dim h = App.Query("Select * From hman_edi Where reference_no = '" & refNo & "'")
        Assert.Equal(1, h.Rows.Count)
        Assert.Equal("23", h.Rows(0)("processing_indicator").ToString())
        Assert.Equal("RCVM201S", h.Rows(0)("received_ctrn_no").ToString())
        Assert.Equal(AGENT_TAX, h.Rows(0)("container_opt_tax_id").ToString())
        Assert.Equal("Y", Scalar("Select hman_tran From vessel_edi Where seq_no = 900201"))

        EnterBL(f, "ZMBL20101", "ZLMU2010101")
        Dim b = App.Query("Select * From hman_bl_edi Where reference_no = '" & refNo & "'")
        Assert.Equal(1, b.Rows.Count)
        Assert.Equal("ZMBL20101", b.Rows(0)("bl_no").ToString())
        Assert.Equal(1234.5D, CDec(b.Rows(0)("gwt")))
        Assert.Equal(500D, CDec(b.Rows(0)("no_of_pkg")))
        Assert.Equal("ZMSHP1", b.Rows(0)("shipping_code").ToString())
        Assert.Equal("ZL CONSIGNEE CO", b.Rows(0)("cnee_detail").ToString())
        Assert.Equal("ZMNTF1", b.Rows(0)("notify_code").ToString())
        Assert.Equal(GOODS, b.Rows(0)("goods_desc").ToString())
        Assert.Equal(MARKS, b.Rows(0)("marks_no").ToString())
        Assert.Equal("3", b.Rows(0)("cargo_movment").ToString())
        Dim c = App.Query("Select * From hman_cont_det Where reference_no = '" & refNo & "'")
        Assert.Equal(1, c.Rows.Count)
        Assert.Equal("ZLMU2010101", c.Rows(0)("container_no").ToString())
        Assert.Equal("FCL", c.Rows(0)("container_status").ToString())

        ' Reopened as a person does: Main Screen, Manifest-Import, MMAN, Search, double-click.
        ReopenFromMainscreen("MMAN", "ZLMM01", arrival, refNo, True)
        Dim g = Child(Of frmMMAN)()
        Assert.NotNull(g)
        UI.Run(Sub()
                   Assert.Equal(refNo, Ctl(g, "txRefno").Text)
                   Assert.Equal("M201S", Ctl(g, "txVoy").Text)
                   ClickRow(Lv(g, "lsMMAN"), 1, "ZMBL20101")
                   Assert.Equal("THZMA", Ctl(g, "txPOD").Text)
                   Assert.Equal("1,234.500", Ctl(g, "txGross").Text)
                   Assert.Equal(GOODS, Ctl(g, "txGoods").Text)
                   Assert.Equal(MARKS, Ctl(g, "txMarkNo").Text)
                   Assert.Equal("ZL SHIPPER CO", Ctl(g, "txShipper").Text)
                   Assert.Equal("CN", Ctl(g, "cbShpCn").Text)
                   Assert.Equal("ZLMU2010101", Lv(g, "lsSubDet").Items(0).SubItems(4).Text)
                   g.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub ImportMmanFreightFlatFileXmlEdiAndPat()
        Dim arrival As New Date(2031, 5, 4, 6, 0, 0)
        Arrange("ZLMM02", 900202, "M202S", arrival, "23")
        Dim f = App.OpenFromMenu(Of frmMMAN)(App.Main.MasterSeaCargoToolStripMenuItem)
        Dim refNo = SaveHeader(f, arrival, "M202S")
        EnterBL(f, "ZMBL20201", "ZLMU2020101")

        ' Freight Charge: the B/L picked, every charge given (0 USD), the total 50.5 and the basic 1200; Save.
        UI.ClearMessages()
        UI.Run(Sub()
                   ClickRow(Lv(f, "lsMMAN"), 1, "ZMBL20201")
                   Click(f, "btFreight")
                   For Each charge In New String() {"Frieght", "Basic", "BAF", "CAF", "THC", "CY", "CFS"}
                       Ctl(f, "tx" & charge).Text = "0"
                       Ctl(f, "cbCurr" & charge).Text = "USD"
                   Next
                   Ctl(f, "txFrieght").Text = "50.5"
                   Ctl(f, "txBasic").Text = "1200"
                   Click(f, "btFSave")
                   Click(f, "btFClose")
               End Sub)
        Assert.Contains("Save Frieght Success", UI.AllMessages())
        Assert.Equal(50.5D, CDec(Scalar("Select total_freight From hman_freight_det Where reference_no = '" & refNo & "'")))

        ' Export: the ticked B/L is written to Profile.hman_xml_file as header, B/L and container lines.
        Dim flat = FlatFile("hman_xml_file")
        UI.ClearMessages()
        UI.Run(Sub()
                   Tick(Lv(f, "lsMMAN"), 1, "ZMBL20201")
                   Click(f, "btExport")
               End Sub)
        Assert.Contains("Export File Complete : 1 B/L(s)", UI.AllMessages())
        Dim lines = ReadFlat(flat)
        Assert.Equal(3, lines.Length)
        Assert.Equal(171, lines(0).Length)
        Assert.Equal(refNo, lines(0).Substring(0, 13).Trim())
        Assert.Equal("RCVM202S", lines(0).Substring(13, 17).Trim())
        Assert.Equal(4460, lines(1).Length)
        Assert.Equal("ZMBL20201", lines(1).Substring(0, 35).Trim())
        Assert.Equal("CNZMB", lines(1).Substring(35, 5))
        Assert.Equal("    1234500KGM", lines(1).Substring(3253, 14))
        ' The total freight 50.5 is written as integer 50 and decimals 50, USD; the basic as 1200.00.
        Assert.Equal(New String(" "c, 12) & "5050USD", lines(1).Substring(4326, 19))
        Assert.Equal(New String(" "c, 10) & "120000USD", lines(1).Substring(4345, 19))
        Assert.Equal("Y", lines(1).Substring(4459, 1))
        Assert.Equal(34, lines(2).Length)
        Assert.Equal("ZLMU2020101", lines(2).Substring(0, 17).Trim())

        ' Export XML: the same file converted to ebxml_MMAN_<reference>_..._TCD.xml, then removed.
        UI.ClearMessages()
        ClearXml("MMAN", refNo)
        UI.Run(Sub() Click(f, "btXML"))
        Assert.Contains("Export XML File To", UI.AllMessages())
        Dim xml = XmlFiles("MMAN", refNo)
        Assert.Equal(1, xml.Length)
        Assert.EndsWith("_TCD.xml", xml(0), StringComparison.OrdinalIgnoreCase)
        Dim doc = IO.File.ReadAllText(xml(0))
        Assert.Contains("<MasterBL>ZMBL20201</MasterBL>", doc)
        Assert.Contains("<Value>50.50</Value>", doc)
        Assert.Contains("<Number>ZLMU2020101</Number>", doc)
        Assert.False(IO.File.Exists(flat))

        ' Export EDI and Export PAT: HMAN.txt with the HOU header and the B/L's H02 and H03 records.
        For Each button In New String() {"btExpEDI", "btExpPAT"}
            Dim edi = EdiFile("HMAN.txt")
            If IO.File.Exists(edi) Then IO.File.Delete(edi)
            UI.ClearMessages()
            UI.Run(Sub() Click(f, button))
            Assert.True(IO.File.Exists(edi), button & " wrote no HMAN.txt: " & UI.AllMessages())
            Dim e = ReadFlat(edi)
            Assert.StartsWith("HOU" & AGENT, e(0))
            Assert.Contains(e, Function(l) l.StartsWith("H02ZMBL20201"))
            Assert.Contains(e, Function(l) l.StartsWith("H03" & New String(" "c, 8) & "5050USD"))
        Next
        UI.Run(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub ImportMmanHeaderEditedCopiedBLDeletedAndPrinted()
        Dim arrival As New Date(2031, 5, 5, 6, 0, 0)
        Arrange("ZLMM03", 900203, "M203S", arrival, "23")
        Dim f = App.OpenFromMenu(Of frmMMAN)(App.Main.MasterSeaCargoToolStripMenuItem)
        Dim refNo = SaveHeader(f, arrival, "M203S")
        EnterBL(f, "ZMBL20301", "ZLMU2030101")

        ' Edit (the reference picked from the list), Edit H, Save Edit: the XML user changed, stored,
        ' and the change logged; the stored arrival date, emptied after the load, is written again.
        OnSelectData(refNo, arrival)
        UI.ClearMessages()
        UI.Run(Sub()
                   Click(f, "btEdit")
                   Assert.Equal(refNo, Ctl(f, "txRefno").Text)
               End Sub)
        App.Exec("Update hman_edi Set arrival_date = NULL Where reference_no = '" & refNo & "'")
        UI.Run(Sub()
                   Click(f, "btEditH")
                   Ctl(f, "txUserId").Text = "ZLXMLUSER2"
                   Click(f, "btSaveH")
               End Sub)
        Assert.Contains("Save Edit Success", UI.AllMessages())
        Assert.Equal("ZLXMLUSER2", Scalar("Select user_id From hman_edi Where reference_no = '" & refNo & "'"))
        Assert.Equal(arrival, CDate(Scalar("Select arrival_date From hman_edi Where reference_no = '" & refNo & "'")))
        Assert.Equal("ZLXMLUSER", Scalar("Select OldData From tblLogEditField Where RefNo = '" & refNo & "' and FieldNameEdit = 'XML User Id'"))

        ' Copy Ref.: a new reference with the header, the B/L and its container.
        UI.ClearMessages()
        UI.Run(Sub() Click(f, "btCopyRef"))
        Assert.Contains("Copy Reference : " & refNo, UI.AllMessages())
        Dim copyRef = UI.RunGet(Function() Ctl(f, "txRefno").Text)
        Assert.NotEqual(refNo, copyRef)
        Assert.Equal("ZLXMLUSER2", Scalar("Select user_id From hman_edi Where reference_no = '" & copyRef & "'"))
        Assert.Equal("ZMBL20301", Scalar("Select bl_no From hman_bl_edi Where reference_no = '" & copyRef & "'"))
        Assert.Equal("ZLMU2030101", Scalar("Select container_no From hman_cont_det Where reference_no = '" & copyRef & "'"))

        ' Delete: the copy's B/L picked, Yes; the B/L and its container are gone, the original stays.
        UI.ClearMessages()
        UI.Run(Sub()
                   ClickRow(Lv(f, "lsMMAN"), 1, "ZMBL20301")
                   Click(f, "btDel")
                   Assert.Equal(0, Lv(f, "lsMMAN").Items.Count)
               End Sub)
        Assert.Contains("Delete Success", UI.AllMessages())
        Assert.Equal("0", Scalar("Select count(*) From hman_bl_edi Where reference_no = '" & copyRef & "'"))
        Assert.Equal("0", Scalar("Select count(*) From hman_cont_det Where reference_no = '" & copyRef & "'"))
        Assert.Equal("1", Scalar("Select count(*) From hman_bl_edi Where reference_no = '" & refNo & "'"))

        ' Print: the cargo manifest report form opens for the reference.
        UI.Run(Sub() Click(f, "btPrint"))
        Dim rpt = OpenForm("Frm_Report")
        Assert.NotNull(rpt)
        UI.Run(Sub()
                   rpt.Close()
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub ImportMmanBulkUpdatesResequencePortAndRcvPickers()
        Dim arrival As New Date(2031, 5, 6, 6, 0, 0)
        Arrange("ZLMM04", 900204, "M204S", arrival, "23")
        CusrepRow("ZLCR0000204", "ZLMM04", "M204S", arrival, "23", "RCVCUSREP204")
        Dim f = App.OpenFromMenu(Of frmMMAN)(App.Main.MasterSeaCargoToolStripMenuItem)
        Dim refNo = SaveHeader(f, arrival, "M204S")
        EnterBL(f, "ZMBL20401", "ZLMU2040101")
        EnterBL(f, "ZMBL20402", "ZLMU2040201")
        EnterBL(f, "ZMBL20403", "ZLMU2040301")

        ' "...." beside Receive Control No.: a vessel schedule picked, its control number taken.
        OnSelectData("ZLCR0000204", arrival)
        UI.Run(Sub()
                   Ctl(f, "txRCVNo").Text = ""
                   Click(f, "btRcv")
                   Assert.Equal("RCVCUSREP204", Ctl(f, "txRCVNo").Text)
               End Sub)

        ' The F3 buttons beside POD, POL and Place of Delivery open the port list.
        OnPickPort("CNZMB")
        OnPickPort("THZMA")
        OnPickPort("CNZMB")
        UI.Run(Sub()
                   Click(f, "btAdd")
                   Click(f, "Button7")
                   Click(f, "Button8")
                   Click(f, "Button9")
                   Assert.Equal("CNZMB", Ctl(f, "txPOD").Text)
                   Assert.Equal("THZMA", Ctl(f, "txPOL").Text)
                   Assert.Equal("CNZMB", Ctl(f, "txDel").Text)
               End Sub)

        ' Set Auto Data BL: two B/Ls ticked, the POL field ticked and given (through its F3 button).
        OnPickPort("THZMA")
        UI.OnDialog("frmUpdateBL", Sub(d)
                                       Tick(Lv(d, "lsUpdate"), 1, "ZMBL20401")
                                       Tick(Lv(d, "lsUpdate"), 1, "ZMBL20403")
                                       CType(Ctl(d, "chkPOL"), CheckBox).Checked = True
                                       Click(d, "Button8")
                                       Click(d, "btUpdate")
                                       Click(d, "Button2")
                                   End Sub)
        UI.ClearMessages()
        UI.Run(Sub() Click(f, "btSetAuto"))
        Assert.Contains("Update Successful", UI.AllMessages())
        Assert.Equal("THZMA", Scalar("Select pol From hman_bl_edi Where reference_no = '" & refNo & "' and bl_no = 'ZMBL20401'"))
        Assert.Equal("CNZMB", Scalar("Select pol From hman_bl_edi Where reference_no = '" & refNo & "' and bl_no = 'ZMBL20402'"))
        Assert.Equal("THZMA", Scalar("Select pol From hman_bl_edi Where reference_no = '" & refNo & "' and bl_no = 'ZMBL20403'"))

        ' Update Auto: the B/L's container ticked and given container status LCL.
        UI.OnDialog("frmUpdateSDetail", Sub(d)
                                            Tick(Lv(d, "lsUpdate"), 2, "ZLMU2040201")
                                            CType(Ctl(d, "chkCStatus"), CheckBox).Checked = True
                                            Ctl(d, "cbCStatus").Text = "LCL"
                                            Click(d, "btUpdate")
                                            Click(d, "Button2")
                                        End Sub)
        UI.Run(Sub()
                   ClickRow(Lv(f, "lsMMAN"), 1, "ZMBL20402")
                   Click(f, "btnSaveSub")
                   Assert.Equal("LCL", Lv(f, "lsSubDet").Items(0).SubItems(5).Text)
               End Sub)
        Assert.Equal("LCL", Scalar("Select container_status From hman_cont_det Where reference_no = '" & refNo & "' and bl_no = 'ZMBL20402'"))

        ' Delete the middle B/L: the others are renumbered 1 and 2; Re-SeqNo BL keeps them so.
        UI.Run(Sub()
                   ClickRow(Lv(f, "lsMMAN"), 1, "ZMBL20402")
                   Click(f, "btDel")
                   App.Exec("Update hman_bl_edi Set seq_no = 7 Where reference_no = '" & refNo & "' and bl_no = 'ZMBL20403'")
                   Click(f, "btReSeq")
                   Assert.Equal(2, Lv(f, "lsMMAN").Items.Count)
               End Sub)
        Assert.Equal("1", Scalar("Select seq_no From hman_bl_edi Where reference_no = '" & refNo & "' and bl_no = 'ZMBL20401'"))
        Assert.Equal("2", Scalar("Select seq_no From hman_bl_edi Where reference_no = '" & refNo & "' and bl_no = 'ZMBL20403'"))
        UI.Run(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub ImportMmanPartyAddedInMasterCustomerAndPicked()
        Dim arrival As New Date(2031, 5, 7, 6, 0, 0)
        Arrange("ZLMM05", 900205, "M205S", arrival, "23")
        App.Exec("Delete From customer Where cust_code = 'ZMCNE2'")
        Dim f = App.OpenFromMenu(Of frmMMAN)(App.Main.MasterSeaCargoToolStripMenuItem)
        SaveHeader(f, arrival, "M205S")
        EnterBL(f, "ZMBL20501", "ZLMU2050101")

        ' "C" clears the consignee; "...." opens the party picker, whose "Master Customer" adds a new
        ' consignee; List shows it, "C >" takes it, Ok.
        UI.OnDialog("Master_Customer", Sub(d)
                                           Click(d, "btn_add")
                                           Ctl(d, "txt_code").Text = "ZMCNE2"
                                           Ctl(d, "cb_type").Text = "Consignee"
                                           Ctl(d, "txt_name").Text = "ZL SECOND CONSIGNEE"
                                           Ctl(d, "txt_address").Text = "9 RAMA IV RD"
                                           Ctl(d, "txt_province").Text = "BANGKOK"
                                           Ctl(d, "txt_postcode").Text = "10500"
                                           Ctl(d, "cb_country").Text = "TH"
                                           Click(d, "btn_save")
                                           Click(d, "btn_close")
                                       End Sub)
        UI.OnDialog("FrmMMAN_S_C_N_A_Pre", Sub(d)
                                               Click(d, "Button5")
                                               Click(d, "btn_list")
                                               SelectRow(Lv(d, "lsCustomer"), 4, "ZMCNE2")
                                               Click(d, "Button2")
                                               Click(d, "btOk")
                                           End Sub)
        UI.ClearMessages()
        UI.Run(Sub()
                   ClickRow(Lv(f, "lsMMAN"), 1, "ZMBL20501")
                   Click(f, "btConsidel")
                   Assert.Equal("", Ctl(f, "txConsignee").Text)
                   Assert.Equal("", Ctl(f, "txCnee_all").Text)
                   Click(f, "btShipper")
                   Assert.Equal("ZL SECOND CONSIGNEE", Ctl(f, "txConsignee").Text)
                   Assert.Equal("ZMCNE2", Ctl(f, "txConsigneeCode").Text)
                   Assert.Equal("TH", Ctl(f, "cbCneeCn").Text)
                   Assert.StartsWith("ZL SECOND CONSIGNEE 9 RAMA IV RD", Ctl(f, "txCnee_all").Text)
                   Assert.Equal("ZL SHIPPER CO", Ctl(f, "txShipper").Text)
                   Click(f, "btSave")
               End Sub)
        Assert.Contains("Save Detail Success", UI.AllMessages())
        Assert.Equal("ZMCNE2", Scalar("Select consignee_code From hman_bl_edi Where bl_no = 'ZMBL20501'"))
        Assert.Equal("ZMSHP1", Scalar("Select shipping_code From hman_bl_edi Where bl_no = 'ZMBL20501'"))
        UI.Run(Sub() f.Close())
    End Sub

    ' What Save refuses: no B/L number, no header, a duplicate B/L, dangerous cargo without UN number,
    ' a character above code 128 (an en dash) in the goods; and what leaving a field refuses: a port
    ' or shed not in its master.
    <Fact>
    Public Sub MmanSaveRefusesMissingAndUnknownValues()
        Dim arrival As New Date(2031, 5, 8, 6, 0, 0)
        Arrange("ZLMM06", 900206, "M206S", arrival, "23")
        Dim f = App.OpenFromMenu(Of frmMMAN)(App.Main.MasterSeaCargoToolStripMenuItem)

        UI.ClearMessages()
        UI.Run(Sub()
                   Click(f, "btAdd")
                   Click(f, "btSave")
                   Ctl(f, "txBLNo").Text = "ZMBL20601"
                   Click(f, "btSave")
               End Sub)
        Assert.Equal({"กรุณาใส่ค่า BL No. ก่อน Save ", "กรุณาบันทึก Hearder ก่อนทำการบันทึกข้อมูล BL No."}, UI.Messages.ToArray())

        Dim refNo = SaveHeader(f, arrival, "M206S")
        EnterBL(f, "ZMBL20601", "ZLMU2060101")
        UI.ClearMessages()
        UI.Run(Sub()
                   Click(f, "btAdd")
                   Ctl(f, "txBLNo").Text = "ZMBL20601"
                   Click(f, "btSave")
                   Ctl(f, "txBLNo").Text = "ZMBL20602"
                   PickValue(Cbo(f, "cbCargoType"), "2")
                   Click(f, "btSave")
                   PickValue(Cbo(f, "cbCargoType"), "1")
                   Ctl(f, "txGoods").Text = "CANNED TUNA – 500 CARTONS"
                   Click(f, "btSave")
                   TypeAndLeave(Ctl(f, "txPOD"), "ZZZZZ")
                   TypeAndLeave(Ctl(f, "cbShed"), "ZZZ9")
                   Assert.Equal("", Ctl(f, "cbShed").Text)
               End Sub)
        Dim m = UI.Messages.ToArray()
        Assert.Equal("BL No : ZMBL20601 Duplicate In Data Please Check !!!!", m(0))
        Assert.Equal("กรุณาใส่ค่า UN No. ก่อน Save ", m(1))
        Assert.Equal("Find is Special Character In Field : Goods Description", m(2))
        Assert.Equal("Save Detail Unsuccess", m(3))
        Assert.Equal("ไม่พบ Port นี้ในฐานข้อมูลกรุณาป้อนใหม่", m(4))
        Assert.Equal("ไม่พบ Shed No นี้ในฐานข้อมูลกรุณาป้อนใหม่", m(5))
        Assert.Equal("1", Scalar("Select count(*) From hman_bl_edi Where reference_no = '" & refNo & "'"))
        UI.Run(Sub() f.Close())
    End Sub

    ' What Export refuses: nothing ticked, and a B/L without marks (the file is then removed).
    <Fact>
    Public Sub MmanExportRefusesMissingValues()
        Dim arrival As New Date(2031, 5, 9, 6, 0, 0)
        Arrange("ZLMM07", 900207, "M207S", arrival, "23")
        Dim f = App.OpenFromMenu(Of frmMMAN)(App.Main.MasterSeaCargoToolStripMenuItem)
        Dim refNo = SaveHeader(f, arrival, "M207S")
        EnterBL(f, "ZMBL20701", "ZLMU2070101")
        App.Exec("Update hman_bl_edi Set marks_no = '' Where reference_no = '" & refNo & "'")
        Dim flat = FlatFile("hman_xml_file")
        UI.ClearMessages()
        UI.Run(Sub()
                   Click(f, "btExport")
                   Tick(Lv(f, "lsMMAN"), 1, "ZMBL20701")
                   Click(f, "btExport")
               End Sub)
        Assert.Equal("กรุณาเลือก Detail ในการ Export ข้อมูลด้วย", UI.Messages(0))
        Assert.Contains("Mark No. ไม่บันทึกค่า กรุณาแก้ไข", UI.Messages(1))
        Assert.False(IO.File.Exists(flat))
        UI.Run(Sub() f.Close())
    End Sub

    ' A B/L's country lists list the countries; Search finds a B/L in the first row; a container added
    ' without a cargo type is listed and can be edited, and after a row is deleted the next one is
    ' numbered past the highest (issue 37).
    <Fact>
    Public Sub ImportMmanCountryListsSearchFirstBLAndContainerRows()
        Dim arrival As New Date(2031, 6, 5, 6, 0, 0)
        Arrange("ZLMM35", 900235, "M235S", arrival, "23")
        App.Exec("Delete From country Where country_code = 'ZN'")
        App.Exec("Insert Into country (country_code, country_name) Values ('ZN', 'ZL MMAN LAND')")
        Dim f = App.OpenFromMenu(Of frmMMAN)(App.Main.MasterSeaCargoToolStripMenuItem)
        SaveHeader(f, arrival, "M235S")
        EnterBL(f, "ZMBL23501", "ZLMU2350101")
        EnterBL(f, "ZMBL23502", "ZLMU2350201")
        UI.ClearMessages()
        UI.Run(Sub()
                   ClickRow(Lv(f, "lsMMAN"), 1, "ZMBL23502")
                   For Each c In {"cbShpCn", "cbCneeCn", "cbNotiCn", "cbAppCn"}
                       PickValue(Cbo(f, c), "ZN")
                   Next
                   Ctl(f, "txBlSearch").Text = "ZMBL23501"
                   Click(f, "btSearch")
                   Assert.Equal("ZMBL23501", Ctl(f, "txBLNo").Text)

                   Dim list = Lv(f, "lsSubDet")
                   Ctl(f, "txContainerNo").Text = "ZLMU2350102"
                   Ctl(f, "cbConStatus").Text = "FCL"
                   Ctl(f, "txRackInd").Text = "N"
                   Click(f, "btnAddSub")
                   Assert.Equal({"2", "ZLMU2350102", ""}, {list.Items(1).SubItems(1).Text, list.Items(1).SubItems(4).Text, list.Items(1).SubItems(7).Text})
                   list.Items(1).Selected = True
                   Raise(list, "Click")
                   Ctl(f, "txRackInd").Text = "Y"
                   Click(f, "btnAddSub")
                   Assert.Equal("Y", list.Items(1).SubItems(6).Text)
                   list.Items(1).Selected = False
                   list.Items(0).Selected = True
                   Click(f, "btnDelSub")
                   Ctl(f, "txContainerNo").Text = "ZLMU2350103"
                   Ctl(f, "cbConStatus").Text = "FCL"
                   Ctl(f, "txRackInd").Text = "N"
                   Click(f, "btnAddSub")
                   Assert.Equal({"2", "3"}, {list.Items(0).SubItems(1).Text, list.Items(1).SubItems(1).Text})
                   f.Close()
               End Sub)
        Assert.Equal("", UI.AllMessages())
    End Sub

    ' Export EDI and Export PAT of a B/L whose shipper has no code, country or description: H04 keeps
    ' its blank country and the export goes on; H06 leaves out the country at the end of the notify
    ' party's text, as H04 and H05 do (issue 37).
    <Fact>
    Public Sub ImportMmanEdiAndPatOfBLWithBlankShipper()
        Dim arrival As New Date(2031, 6, 6, 6, 0, 0)
        Arrange("ZLMM36", 900236, "M236S", arrival, "23")
        Dim f = App.OpenFromMenu(Of frmMMAN)(App.Main.MasterSeaCargoToolStripMenuItem)
        Dim refNo = SaveHeader(f, arrival, "M236S")
        EnterBL(f, "ZMBL23601", "ZLMU2360101")
        App.Exec("Update hman_bl_edi Set shipping_code = '', shipper_country = '', shipper_detail = '', shipper_all_desc = '' Where reference_no = '" & refNo & "'")
        Dim notify = Scalar("Select notify_all_desc From hman_bl_edi Where reference_no = '" & refNo & "'")
        Assert.EndsWith(" TH", notify)
        UI.Run(Sub() Tick(Lv(f, "lsMMAN"), 1, "ZMBL23601"))
        For Each button In New String() {"btExpEDI", "btExpPAT"}
            Dim edi = EdiFile("HMAN.txt")
            If IO.File.Exists(edi) Then IO.File.Delete(edi)
            UI.ClearMessages()
            UI.Run(Sub() Click(f, button))
            Assert.Contains("Export File Complete : 1 B/L(s)", UI.AllMessages())
            Dim e = ReadFlat(edi)
            Dim h04 = Array.Find(e, Function(l) l.StartsWith("H04"))
            Assert.Equal(If(button = "btExpEDI", 5, 180), h04.Length)
            Assert.Equal("H04", h04.TrimEnd())
            Assert.Equal("H06TH" & notify.Substring(0, notify.Length - 3), Array.Find(e, Function(l) l.StartsWith("H06")).TrimEnd())
        Next
        UI.Run(Sub() f.Close())
    End Sub

    <Fact>
    Public Sub ExportMmanSavedWithBLsChosenFromImportAndExported()
        ' An accepted import Master Sea Cargo to choose B/Ls from.
        Dim arrivalIm As New Date(2031, 5, 10, 6, 0, 0)
        Arrange("ZLMM08", 900208, "M208S", arrivalIm, "23")
        Dim f = App.OpenFromMenu(Of frmMMAN)(App.Main.MasterSeaCargoToolStripMenuItem)
        Dim importRef = SaveHeader(f, arrivalIm, "M208S")
        EnterBL(f, "ZMBL20801", "ZLMU2080101")
        App.Exec("Update hman_bl_edi Set label_status = 'A' Where reference_no = '" & importRef & "'")

        Dim arrival As New Date(2031, 5, 12, 18, 0, 0)
        VesselRow(900209, "ZLMM08", "M209N", arrival, "22", AGENT, AGENT_TAX, "RCVM209N")
        Dim x = App.OpenFromMenu(Of frmMMAN_ex)(App.Main.MasterSeaCargoToolStripMenuItem1)
        Dim refNo = SaveHeader(x, arrival, "M209N")
        Assert.Equal("22", Scalar("Select processing_indicator From hman_edi Where reference_no = '" & refNo & "'"))

        ' Choose Manifest - Import: the import listed, picked, Clear empties it, listed again, its B/L
        ' ticked, Import.
        UI.OnDialog("frmChg2", Sub(d)
                                   CType(Ctl(d, "dtpArrival"), DateTimePicker).Value = arrivalIm.Date
                                   CType(Ctl(d, "dtpTo"), DateTimePicker).Value = arrivalIm.Date
                                   Ctl(d, "cbRefno").Text = importRef
                                   Click(d, "btList")
                                   ClickRow(Lv(d, "lsSelect"), 1, importRef)
                                   Assert.Equal(1, Lv(d, "lsUpdate").Items.Count)
                                   Click(d, "btClear")
                                   Assert.Equal(0, Lv(d, "lsSelect").Items.Count)
                                   Assert.Equal(0, Lv(d, "lsUpdate").Items.Count)
                                   Assert.Equal("", Ctl(d, "cbRefno").Text)
                                   Click(d, "btList")
                                   ClickRow(Lv(d, "lsSelect"), 1, importRef)
                                   Click(d, "btSelect")
                                   Click(d, "Button1")
                               End Sub)
        UI.Run(Sub()
                   Click(x, "btAuto")
                   Assert.Equal(1, Lv(x, "lsMMAN").Items.Count)
               End Sub)
        Dim b = App.Query("Select * From hman_bl_edi Where reference_no = '" & refNo & "'")
        Assert.Equal(1, b.Rows.Count)
        Assert.Equal("ZMBL20801", b.Rows(0)("bl_no").ToString())
        Assert.Equal("THZMA", b.Rows(0)("pol").ToString())
        Assert.Equal("ZLMU2080101", Scalar("Select container_no From hman_cont_det Where reference_no = '" & refNo & "'"))

        ' The chosen B/L completed (its port of discharge) and saved, then exported and converted.
        UI.ClearMessages()
        UI.Run(Sub()
                   ClickRow(Lv(x, "lsMMAN"), 1, "ZMBL20801")
                   Ctl(x, "txPOD").Text = "CNZMB"
                   Click(x, "btSave")
                   Tick(Lv(x, "lsMMAN"), 1, "ZMBL20801")
                   Click(x, "btExport")
               End Sub)
        Assert.Contains("Save Detail Success", UI.AllMessages())
        Assert.Contains("Export File Complete : 1 B/L(s)", UI.AllMessages())
        Dim lines = ReadFlat(FlatFile("hman_xml_file"))
        Assert.Equal(171, lines(0).Length)
        Assert.Equal("ZMBL20801", lines(1).Substring(0, 35).Trim())
        Assert.Equal("THZMACNZMB", lines(1).Substring(35, 10))
        UI.ClearMessages()
        ClearXml("MMAN", refNo)
        UI.Run(Sub() Click(x, "btXML"))
        Assert.Equal(1, XmlFiles("MMAN", refNo).Length)

        ' The F3 buttons beside POL, POD and Place of Delivery, and "...." beside Receive Control No.
        CusrepRow("ZLCR0000209", "ZLMM08", "M209N", arrival, "22", "RCVCUSREP209")
        OnPickPort("THZMA")
        OnPickPort("CNZMB")
        OnPickPort("CNZMB")
        OnSelectData("ZLCR0000209", arrival)
        UI.Run(Sub()
                   Click(x, "btAdd")
                   Click(x, "Button7")
                   Click(x, "Button8")
                   Click(x, "Button9")
                   Assert.Equal("THZMA", Ctl(x, "txPOL").Text)
                   Assert.Equal("CNZMB", Ctl(x, "txPOD").Text)
                   Assert.Equal("CNZMB", Ctl(x, "txDel").Text)
                   Click(x, "btRcv")
                   Assert.Equal("RCVCUSREP209", Ctl(x, "txRCVNo").Text)
               End Sub)

        ' Reopened from Main Screen, Manifest-Export.
        ReopenFromMainscreen("MMAN", "ZLMM08", arrival, refNo, False)
        Dim g = Child(Of frmMMAN_ex)()
        Assert.NotNull(g)
        UI.Run(Sub()
                   Assert.Equal(refNo, Ctl(g, "txRefno").Text)
                   Assert.Equal("ZMBL20801", Lv(g, "lsMMAN").Items(0).SubItems(1).Text)
                   g.Close()
               End Sub)
    End Sub
    ' Freight saved on one B/L and then on the next: both are stored, and the first is saved again,
    ' copied and deleted (issue 29). Set Auto Data BL leaves no reference behind for the export Master
    ' Sea Cargo opened next from the menu (issue 25).
    <Fact>
    Public Sub ImportMmanFreightOfTwoBLsAndSetAutoLeavesNoReference()
        Dim arrival As New Date(2031, 5, 14, 6, 0, 0)
        Arrange("ZLMM10", 900212, "M212S", arrival, "23")
        Dim f = App.OpenFromMenu(Of frmMMAN)(App.Main.MasterSeaCargoToolStripMenuItem)
        Dim refNo = SaveHeader(f, arrival, "M212S")
        EnterBL(f, "ZMBL21201", "ZLMU2120101")
        EnterBL(f, "ZMBL21202", "ZLMU2120201")
        For Each bl In {"ZMBL21201", "ZMBL21202"}
            SaveFreight(f, bl, "0")
        Next
        Assert.Equal("2", Scalar("Select count(*) From hman_freight_det Where reference_no = '" & refNo & "'"))
        FreightSavedAgainCopiedAndDeleted(f, refNo, "ZMBL21201")

        ' A From/To range of one B/L ticks that B/L only, not a B/L whose number begins with it.
        App.Exec("Insert Into hman_bl_edi (reference_no, bl_no, seq_no) Values ('" & UI.RunGet(Function() Ctl(f, "txRefno").Text) & "','ZMBL2120',9)")
        Dim ticked As String = ""
        UI.OnDialog("frmUpdateBL", Sub(d)
                                       Ctl(d, "cbBLFirst").Text = "ZMBL2120"
                                       TypeAndLeave(Ctl(d, "cbBLLast"), "ZMBL2120")
                                       For Each it As ListViewItem In Lv(d, "lsUpdate").Items
                                           If it.Checked Then ticked &= it.SubItems(1).Text & "/"
                                       Next
                                       Click(d, "Button2")
                                   End Sub)
        UI.Run(Sub() Click(f, "btSetAuto"))
        Assert.Equal("ZMBL2120/", ticked)
        Dim x = App.OpenFromMenu(Of frmMMAN_ex)(App.Main.MasterSeaCargoToolStripMenuItem1)
        UI.Run(Sub()
                   Assert.Equal("", Ctl(x, "txRefno").Text)
                   x.Close()
               End Sub)
    End Sub

    ' The same on the export side (issue 29, item 8).
    <Fact>
    Public Sub ExportMmanFreightSavedAgainCopiedAndDeleted()
        Dim arrival As New Date(2031, 5, 20, 18, 0, 0)
        Arrange("ZLMM20", 900220, "M220N", arrival, "22")
        Dim x = App.OpenFromMenu(Of frmMMAN_ex)(App.Main.MasterSeaCargoToolStripMenuItem1)
        Dim refNo = SaveHeader(x, arrival, "M220N")
        EnterBL(x, "ZMBL22001", "ZLMU2200101")
        SaveFreight(x, "ZMBL22001", "0")
        FreightSavedAgainCopiedAndDeleted(x, refNo, "ZMBL22001")
        UI.Run(Sub() x.Close())
    End Sub

    ' Export side: a container's cargo type is stored as its code, as on the import side (issue 19,
    ' item 7).
    <Fact>
    Public Sub ExportMmanContainerStoresTheCargoTypeCode()
        Dim arrival As New Date(2031, 5, 18, 18, 0, 0)
        Arrange("ZLMM18", 900218, "M218N", arrival, "22")
        Dim x = App.OpenFromMenu(Of frmMMAN_ex)(App.Main.MasterSeaCargoToolStripMenuItem1)
        Dim refNo = SaveHeader(x, arrival, "M218N")
        EnterBL(x, "ZMBL21801", "ZLMU2180101")
        Dim c = App.Query("Select * From hman_cont_det Where reference_no = '" & refNo & "'")
        Assert.Equal(1, c.Rows.Count)
        Assert.Equal({"ZLMU2180101", "1"}, {c.Rows(0)("container_no").ToString(), c.Rows(0)("cargo_type").ToString()})
        ' A container added on screen shows its cargo type again when its row is clicked.
        UI.Run(Sub()
                   Lv(x, "lsMMAN").Items(0).Selected = True
                   Raise(Lv(x, "lsMMAN"), "Click")
                   Ctl(x, "txContainerNo").Text = "ZLMU2180102"
                   PickValue(Cbo(x, "cbSCargoType"), "2")
                   Click(x, "btnAddSub")
                   PickValue(Cbo(x, "cbSCargoType"), "1")
                   Dim list = Lv(x, "lsSubDet")
                   list.Items(list.Items.Count - 1).Selected = True
                   Raise(list, "Click")
                   Assert.Equal("2", CStr(Cbo(x, "cbSCargoType").SelectedValue))
                   ' After a row is deleted the next one is numbered past the highest (issue 47).
                   list.Items(list.Items.Count - 1).Selected = False
                   list.Items(0).Selected = True
                   Click(x, "btnDelSub")
                   Ctl(x, "txContainerNo").Text = "ZLMU2180103"
                   Click(x, "btnAddSub")
                   Assert.Equal({"2", "3"}, {list.Items(0).SubItems(1).Text, list.Items(1).SubItems(1).Text})
                   x.Close()
               End Sub)
    End Sub

    ' Export side: a header whose arrival date is blank, opened through Edit, shows the error
    ' instead of leaving the last reference's date on screen without a word (issue 47); Edit H /
    ' Save Edit then saves the header with a date (issue 49).
    <Fact>
    Public Sub ExportMmanHeaderWithBlankDateShowsTheError()
        Dim arrival As New Date(2031, 5, 22, 18, 0, 0)
        Arrange("ZLMM22", 900222, "M222N", arrival, "22")
        App.Exec("Insert Into hman_edi (reference_no, processing_indicator, voyage, callsign, shipagent_code) Values ('ZLMS220000001', '22', 'M222N', 'ZLMM22', '" & AGENT & "')")
        Dim x = App.OpenFromMenu(Of frmMMAN_ex)(App.Main.MasterSeaCargoToolStripMenuItem1)
        OnSelectData("ZLMS220000001")
        UI.ClearMessages()
        UI.Run(Sub()
                   Click(x, "btEdit")
                   Assert.Equal("ZLMS220000001", Ctl(x, "txRefno").Text)
               End Sub)
        Assert.Contains("Date", UI.AllMessages())
        ' Edit H / Save Edit still saves the header, and its arrival date with it.
        UI.ClearMessages()
        UI.Run(Sub()
                   Click(x, "btEditH")
                   Click(x, "btSaveH")
               End Sub)
        Assert.Contains("Save Edit Success", UI.AllMessages())
        Assert.NotEqual("", Scalar("Select arrival_date From hman_edi Where reference_no = 'ZLMS220000001'"))
        UI.Run(Sub() x.Close())
    End Sub

    ' Export side (issue 37): a cargo type typed but not picked opens its list; of two B/Ls selected,
    ' the one that stays selected is shown; Search finds a B/L in the first row; Export EDI and
    ' Export PAT write a B/L whose shipper text is empty, with the notify party's own country when
    ' the B/L has none.
    <Fact>
    Public Sub ExportMmanSearchFirstRowAndEdiPatOfEmptyShipperText()
        Dim arrival As New Date(2031, 5, 21, 18, 0, 0)
        Arrange("ZLMM21", 900221, "M221N", arrival, "22")
        Dim x = App.OpenFromMenu(Of frmMMAN_ex)(App.Main.MasterSeaCargoToolStripMenuItem1)
        Dim refNo = SaveHeader(x, arrival, "M221N")
        UI.Run(Sub()
                   Ctl(x, "cbCargoType").Text = "Gen"
                   Raise(Cbo(x, "cbCargoType"), "DropDown")
               End Sub)
        EnterBL(x, "ZMBL22101", "ZLMU2210101")
        EnterBL(x, "ZMBL22102", "ZLMU2210201")
        UI.Run(Sub()
                   Dim list = Lv(x, "lsMMAN")
                   list.Items(0).Selected = True
                   list.Items(1).Selected = True
                   list.Items(1).Selected = False
                   Assert.Equal("ZMBL22101", Ctl(x, "txBLNo").Text)
                   Click(x, "btAdd")
                   Ctl(x, "txBlSearch").Text = "ZMBL22101"
                   Click(x, "btSearch")
                   Assert.Equal("ZMBL22101", Ctl(x, "txBLNo").Text)
                   Tick(Lv(x, "lsMMAN"), 1, "ZMBL22101")
               End Sub)
        App.Exec("Update hman_bl_edi Set shipper_all_desc = '', notify_country = '' Where reference_no = '" & refNo & "' and bl_no = 'ZMBL22101'")
        For Each button In New String() {"btExpEDI", "btExpPAT"}
            Dim edi = EdiFile("HMAN.txt")
            If IO.File.Exists(edi) Then IO.File.Delete(edi)
            UI.ClearMessages()
            UI.Run(Sub() Click(x, button))
            Assert.Contains("Export File Complete : 1 B/L(s)", UI.AllMessages())
            Dim e = ReadFlat(edi)
            Assert.Contains(e, Function(l) l.StartsWith("H04CN"))
            Assert.Contains(e, Function(l) l.StartsWith("H06TH"))
        Next
        UI.Run(Sub() x.Close())
    End Sub

    ' The export B/L list and Change Manifest's detail list sort on a column click: ascending first,
    ' descending on the next click (item 8).
    <Fact>
    Public Sub ColumnClickSortsAscendingThenDescending()
        Dim arrival As New Date(2031, 5, 19, 18, 0, 0)
        Arrange("ZLMM19", 900219, "M219N", arrival, "22")
        App.Exec("Insert Into hman_edi (reference_no, processing_indicator, voyage, callsign, arrival_date, shipagent_code) Values ('ZLMS190000001', '22', 'M219N', 'ZLMM19', '2031-05-19 18:00:00', '" & AGENT & "')")
        Dim seq = 0
        For Each bl In {"ZMBL21902", "ZMBL21901", "ZMBL21903"}
            seq += 1
            App.Exec("Insert Into hman_bl_edi (reference_no, seq_no, priority_no, bl_no, callsign, voyage) Values ('ZLMS190000001', " & seq & ", " & seq & ", '" & bl & "', 'ZLMM19', 'M219N')")
        Next
        ReopenFromMainscreen("MMAN", "ZLMM19", arrival, "ZLMS190000001", False)
        Dim g = Child(Of frmMMAN_ex)()
        Assert.NotNull(g)
        UI.Run(Sub()
                   Dim list = Lv(g, "lsMMAN")
                   Raise(list, "ColumnClick", New ColumnClickEventArgs(1))
                   Assert.Equal("ZMBL21901", list.Items(0).SubItems(1).Text)
                   Raise(list, "ColumnClick", New ColumnClickEventArgs(1))
                   Assert.Equal("ZMBL21903", list.Items(0).SubItems(1).Text)
                   g.Close()
               End Sub)

        Dim f = P8C.Open()
        P8C.SelectDocument(f, "SAOPER", "P8CSA00000001")
        P8C.ImportInDialog(f, f.btImXMLData, P8C.Work("p8c_saoper.xml"), True)
        UI.Run(Sub()
                   Assert.Equal(2, f.lsDetail.Items.Count)
                   Raise(f.lsDetail, "ColumnClick", New ColumnClickEventArgs(1))
                   Assert.Equal("1", f.lsDetail.Items(0).SubItems(1).Text)
                   Raise(f.lsDetail, "ColumnClick", New ColumnClickEventArgs(1))
                   Assert.Equal("2", f.lsDetail.Items(0).SubItems(1).Text)
                   f.Close()
               End Sub)
    End Sub
End Class
