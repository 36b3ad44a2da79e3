Imports Xunit
Imports ZenneLin

' Jobs 15-16 (issue 9), part 2: Transition Control (frmTranContainer with frmImportTSHIP,
' frmTranContBLDetail): the TGDS declaration from the lines of an accepted TSHIP declaration.
Public Class TgdsTests

    ''' <summary>
    ''' One long round trip where each step needs the one before it: a TSHIP declaration is entered
    ''' and made to look accepted, its line is imported into a new TGDS declaration, the header and
    ''' B/L detail are completed, the declaration is reopened, exported and printed, and it is
    ''' finally cancelled.
    ''' </summary>
    <Fact>
    Public Sub TgdsFromTshipLinesReopenedExportedPrintedAndCancelled()
        Tship.Arrange()
        ' The bill name passed here comes back in the B/L numbers asserted later, ZLTBL2-IN for
        ' the inbound side and ZLTBL2-OUT for the outbound side.
        Dim tshipRef = Tship.EnterTship("ZLTBL2")
        ' Customs accepted the TSHIP declaration (the accept reply sets tship_dec_no).
        App.Exec("Update tship_edi Set tship_dec_no = 'A0280ZLT00002' Where ReferenceNo = '" & tshipRef & "'")

        ' Data Entry > Transition Control Message, Import TSHIP: List the accepted declaration,
        ' click it, Select All, Import.
        Dim frm = App.OpenFromMenu(Of frmTranContainer)(App.Main.TransToolStripMenuItem)
        ' The handler below runs only once the import dialog opens, so it records its results in
        ' these locals and the asserts read them after Tship.CheckDialogs.
        Dim listed As Integer = 0
        Dim cleared As String = ""
        Tship.Dialog("frmImportTSHIP", Sub(f)
                                           Dim imp = CType(f, frmImportTSHIP)
                                           ' Clear empties the lists and the reference before the real pick.
                                           imp.cbRefno.Text = tshipRef
                                           imp.btList.PerformClick()
                                           imp.btClear.PerformClick()
                                           ' This records the row count and the reference text as
                                           ' "count/text"; "0/" means Clear left no rows and an
                                           ' empty reference.
                                           cleared = imp.lsSelect.Items.Count & "/" & imp.cbRefno.Text
                                           imp.cbRefno.Text = tshipRef
                                           imp.btList.PerformClick()
                                           ' Setting Selected in code does not raise the
                                           ' ListView's Click event, so Click is raised separately
                                           ' to load the declaration's lines into lsTransit.
                                           imp.lsSelect.Items(0).Selected = True
                                           Raise(imp.lsSelect, "Click")
                                           listed = imp.lsTransit.Items.Count
                                           ' Select All must come before Import, or there are no
                                           ' chosen lines for the import to carry over.
                                           imp.btSel.PerformClick()
                                           imp.btImTransit.PerformClick()
                                       End Sub)
        UI.ClearMessages()
        ' The dialog handler is registered before this click because the click opens the import
        ' dialog modally.
        UI.Run(Sub() Tship.Ctl(Of Button)(frm, "btImport").PerformClick())
        Tship.CheckDialogs()
        Assert.Equal("0/", cleared)
        Assert.Equal(1, listed)
        Dim ref = UI.RunGet(Function() frm.txRefno.Text)
        ' The reference number is assigned by the import itself, before any header save.
        Assert.NotEqual("", ref)
        Assert.Equal(1, UI.RunGet(Function() frm.lsDetail.Items.Count))
        ' The line's second column is the TSHIP declaration number written by the Update above,
        ' which ties the TGDS line to the accepted TSHIP.
        Assert.Equal("A0280ZLT00002", UI.RunGet(Function() frm.lsDetail.Items(0).SubItems(1).Text))
        Dim h = App.Query("Select * from tgds_edi Where ReferenceNo = '" & ref & "'").Rows(0)
        ' The import fills the processing indicator without it being typed; the later tests key
        ' the same value into cbIndicator by hand.
        Assert.Equal("28", h("ProcessingIndicator").ToString)
        Assert.Equal(Tship.ApplicantTax, h("ApplicantTaxno").ToString)
        Dim imRow = App.Query("Select * from tgds_imp_edi Where ReferenceNo = '" & ref & "'").Rows(0)
        ' The imported line is split across two tables: tgds_imp_edi holds the inbound bill with
        ' its consignee, and tgds_exp_edi holds the outbound bill with its shipper.
        Assert.Equal("ZLTBL2-IN", imRow("bl_no").ToString)
        Assert.Equal("ZLT CONSIGNEE CO", imRow("ConsineeName").ToString)
        Dim exRow = App.Query("Select * from tgds_exp_edi Where ReferenceNo = '" & ref & "'").Rows(0)
        Assert.Equal("ZLTBL2-OUT", exRow("bl_no").ToString)
        Assert.Equal("ZLT SHIPPER PTE", exRow("ShipperName").ToString)

        ' The header's movement, vessel, ports and container, then Save Header.
        Dim status As String = ""
        UI.ClearMessages()
        UI.Run(Sub()
                   ' The first entry of the movement list is saved as "1", as the ModeofMovement
                   ' assert shows.
                   App.Pick(frm.txMovement, 0)
                   Raise(frm.txMovement, "Leave")
                   frm.cbVessel.Text = "ZLT OUTBOUND"
                   frm.txVoy.Text = "V0502"
                   frm.cbShed_im.Text = "ZL01"
                   frm.txPOD_im.Text = "ZL01"
                   frm.cbShed_ex.Text = "ZL02"
                   frm.txPOL_ex.Text = "ZL02"
                   ' The container: number, size type and a status picked from its list.
                   Tship.Ctl(Of TextBox)(frm, "txContainerNo").Text = "ZLTU1234567"
                   frm.txContSizeType.Text = "22G1"
                   ' Raising DropDown comes before the pick, and the chosen status is read from
                   ' SelectedValue, so the assert below does not depend on the order of the list.
                   Raise(frm.cbContStatus, "DropDown")
                   App.Pick(frm.cbContStatus, 0)
                   status = frm.cbContStatus.SelectedValue.ToString
                   Tship.Ctl(Of Button)(frm, "btHSave").PerformClick()
               End Sub)
        ' Exactly one message is expected: the update text. This differs from the first-save text,
        ' with its reference number, that the rules test expects for a brand-new header.
        Assert.Equal("Update Header Completed", UI.AllMessages())
        h = App.Query("Select * from tgds_edi Where ReferenceNo = '" & ref & "'").Rows(0)
        Assert.Equal("1", h("ModeofMovement").ToString)
        Assert.Equal("V0502", h("Voyage").ToString)
        ' The container number, size type and status are joined with "|" so all three are checked
        ' in one assert.
        Assert.Equal("ZLTU1234567|22G1|" & status, h("ContNo").ToString & "|" & h("ContSizeType").ToString & "|" & h("ContStatusCode").ToString)
        ' The port typed into txPOD_im ends up as DischargePort on the inbound row.
        Assert.Equal("ZL01", App.Query("Select DischargePort from tgds_imp_edi Where ReferenceNo = '" & ref & "'").Rows(0)(0).ToString)

        ' Detail: the line's B/L pair in frmTranContBLDetail.
        Dim pair As String = ""
        Tship.Dialog("frmTranContBLDetail", Sub(f)
                                                Dim ls = Tship.Ctl(Of ListView)(f, "lsDetail")
                                                ' Columns 1 and 5 of the dialog's list are the
                                                ' inbound and outbound B/L numbers of the line.
                                                pair = ls.Items(0).SubItems(1).Text & "/" & ls.Items(0).SubItems(5).Text
                                                ' The F3 button beside the inbound POL opens the port picker.
                                                Tship.Ctl(Of TextBox)(f, "txPOL_im").Text = "SGQZ"
                                                ' The port pick is queued before the F3 click.
                                                ' Afterwards the box holds the picker's choice, not
                                                ' the typed "SGQZ", and the asserted text shows the
                                                ' difference.
                                                Tship.PickPort()
                                                Tship.Ctl(Of Button)(f, "btF31_im").PerformClick()
                                                pair &= "/" & Tship.Ctl(Of TextBox)(f, "txPOL_im").Text
                                                Tship.Ctl(Of Button)(f, "btClose").PerformClick()
                                            End Sub)
        UI.Run(Sub()
                   ' Clicking the line loads it into the boxes; Detail (btFDA) then opens
                   ' frmTranContBLDetail for that line.
                   frm.lsDetail.Items(0).Selected = True
                   Raise(frm.lsDetail, "Click")
                   frm.btFDA.PerformClick()
               End Sub)
        Tship.CheckDialogs()
        ' The string is inbound bill, outbound bill and picked port, in the order the handler
        ' appended them.
        Assert.Equal("ZLTBL2-IN/ZLTBL2-OUT/SGQZ2", pair)
        UI.Run(Sub() frm.Close())

        ' Reopened from mainscreen's Transshipment tab, Export XML, Print.
        frm = CType(Tship.OpenFromMainscreen("TGDS", ref), frmTranContainer)
        ' Reference and voyage both come back when the declaration is reopened, which shows the
        ' header save reached the database.
        Assert.Equal(ref, UI.RunGet(Function() frm.txRefno.Text))
        Assert.Equal("V0502", UI.RunGet(Function() frm.txVoy.Text))
        UI.ClearMessages()
        UI.Run(Sub() frm.btXML.PerformClick())
        Assert.Contains("Export XML File To", UI.AllMessages())
        ' Each value checked below was entered at a different step: the import, the header or the
        ' detail.
        Dim xml = Tship.ReadXml("TGDS", ref)
        Assert.Contains(ref, xml)
        Assert.Contains("A0280ZLT00002", xml)
        Assert.Contains("ZLTBL2-IN", xml)
        Assert.Contains("ZLTBL2-OUT", xml)
        Assert.Contains("ZLT OUTBOUND", xml)
        Assert.Contains("V0502", xml)
        Assert.Contains("ZLTU1234567", xml)
        Assert.Contains("ZLT CONSIGNEE CO", xml)
        UI.Run(Sub() frm.btPrint.PerformClick())
        ' True here means the print step left Frm_TGDSReport open.
        Assert.True(Tship.CloseOpenForm("Frm_TGDSReport"))
        UI.Run(Sub() frm.Close())

        ' Customs accepted it (TGDS_NO set by the accept reply), then it is cancelled.
        App.Exec("Update tgds_edi Set TGDS_NO = 'G0280ZLT00002' Where ReferenceNo = '" & ref & "'")
        ' The cancel gets a reference of its own; its cancel_edi row points back to the
        ' declaration through reference_m.
        Dim cancelRef = Tship.Cancel("TGDS", ref, "G0280ZLT00002")
        Dim c = App.Query("Select * from cancel_edi Where reference_no = '" & cancelRef & "'").Rows(0)
        Assert.Equal("TGDS", c("document_type").ToString)
        Assert.Equal(ref, c("reference_m").ToString)
        Assert.Equal("THQZ1", c("port_of_discharge").ToString)
    End Sub

    ''' <summary>
    ''' For each of the form's three port boxes, a code is typed, a port pick is queued, and the
    ''' box's F3 button is clicked.
    ''' </summary>
    <Fact>
    Public Sub UpdateConlistF3ButtonsPickPortsLikeTheF3Key()
        Tship.Arrange()
        ' Manifest - Import > Container List, "Set Auto Data Cont." opens frmUpdateConlist.
        Dim clis = App.OpenFromMenu(Of frmCLIS)(App.Main.ContainerListToolStripMenuItem1)
        Dim picked As String = ""
        Tship.Dialog("frmUpdateConlist", Sub(f)
                                             ' Each entry is "box|typed code|button", split on
                                             ' "|"; adding a box means adding one entry with its
                                             ' button's name.
                                             For Each p In {"txPOD|THQZ|Button1", "txPOL|SGQZ|Button8", "txDel|THQZ|Button9"}
                                                 Dim a = p.Split("|"c)
                                                 Tship.Ctl(Of TextBox)(f, a(0)).Text = a(1)
                                                 Tship.PickPort()
                                                 Tship.Ctl(Of Button)(f, a(2)).PerformClick()
                                                 ' Every pass appends "/", so the expected string
                                                 ' ends with a trailing slash after the third port.
                                                 picked &= Tship.Ctl(Of TextBox)(f, a(0)).Text & "/"
                                             Next
                                             Tship.Ctl(Of Button)(f, "Button2").PerformClick()
                                         End Sub)
        UI.Run(Sub() clis.btSetAuto.PerformClick())
        Tship.CheckDialogs()
        Assert.Equal("THQZ1/SGQZ2/THQZ1/", picked)
        UI.Run(Sub() clis.Close())
    End Sub

    ''' <summary>
    ''' Each refused click adds exactly one message. Every field is cleared after its rule is shown,
    ''' so the next click gets past that rule and reaches the following one.
    ''' </summary>
    <Fact>
    Public Sub HeaderAndLineRulesRefuseBeforeSaving()
        Tship.Arrange()
        ' The row count taken here lets the test prove that none of the refused saves wrote a
        ' header.
        Dim before = App.Query("Select * from tgds_edi").Rows.Count
        Dim frm = App.OpenFromMenu(Of frmTranContainer)(App.Main.TransToolStripMenuItem)
        UI.ClearMessages()
        ' Six clicks, six messages, one to one and in order: the line save before a header, then
        ' five header saves.
        UI.Run(Sub()
                   Dim hsave = Tship.Ctl(Of Button)(frm, "btHSave")
                   ' A line before the header.
                   Tship.Ctl(Of Button)(frm, "btSave").PerformClick()
                   hsave.PerformClick()
                   frm.cbTranshipType.Text = "1"
                   frm.cbIndicator.Text = "28"
                   ' A container number needs its size type.
                   Tship.Ctl(Of TextBox)(frm, "txContainerNo").Text = "ZLTU1234567"
                   hsave.PerformClick()
                   ' Clearing the container number stops its size-type rule from firing again and
                   ' hiding the car rule.
                   Tship.Ctl(Of TextBox)(frm, "txContainerNo").Text = ""
                   ' A car type needs the car license.
                   frm.txCarType.Text = "0101"
                   hsave.PerformClick()
                   frm.txCarType.Text = ""
                   ' Mode of movement is required, and modes 1 and 2 need the voyage.
                   hsave.PerformClick()
                   frm.txMovement.Text = "2"
                   hsave.PerformClick()
               End Sub)
        ' UI.Messages keeps each message separately, whereas AllMessages joins them with " | ", as
        ' the B/L detail test expects.
        Dim msgs = UI.Messages.ToArray()
        Assert.Equal(6, msgs.Length)
        Assert.Equal("ยังไม่บันทึกส่วนของ Header กรุณาบันทึกก่อน", msgs(0))
        Assert.Equal("กรุณาใส่ค่า Transhipment Type ก่อน Save ", msgs(1))
        Assert.Equal("กรุณาใส่ค่า Container Size Type ก่อน Save ", msgs(2))
        Assert.Equal("กรณีมีข้อมูล Car Type กรุณาใส่ค่า Car License ก่อน Save ", msgs(3))
        ' The asserts compare text exactly, so trailing spaces count; this message ends with two
        ' spaces, the others with one.
        Assert.Equal("กรุณาใส่ค่า Mode of Movement ก่อน Save  ", msgs(4))
        Assert.Equal("กรณี Mode of Movement = 1,2 กรุณาใส่ค่า Voyage ก่อน Save ", msgs(5))
        ' An unchanged count means no tgds_edi row was written by any of the refused saves.
        Assert.Equal(before, App.Query("Select * from tgds_edi").Rows.Count)

        ' After the header is saved, a line needs its Transit Dec No. and its No. of BL.
        UI.ClearMessages()
        Dim ref = UI.RunGet(Function()
                                ' Movement "3" lies outside the modes 1 and 2 that need a voyage,
                                ' so the header saves with no voyage. The two line saves that
                                ' follow then hit the Transit Dec No. rule and the No. of BL rule
                                ' in turn.
                                frm.txMovement.Text = "3"
                                Tship.Ctl(Of Button)(frm, "btHSave").PerformClick()
                                Tship.Ctl(Of Button)(frm, "btSave").PerformClick()
                                Tship.Ctl(Of TextBox)(frm, "txTranDecNo").Text = "A0280ZLT09999"
                                Tship.Ctl(Of Button)(frm, "btSave").PerformClick()
                                Return frm.txRefno.Text
                            End Function)
        msgs = UI.Messages.ToArray()
        ' The completion message quotes the reference that txRefno shows after the save.
        Assert.Equal("Save Header Completed To Reference No : " & ref, msgs(0))
        Assert.Equal("กรุณาใส่ค่า Transit Dec No. ก่อน Save ", msgs(1))
        Assert.Equal("กรุณาใส่ค่า No. of BL ก่อน Save ", msgs(2))
        ' With both line saves refused, no tgds_bl_edi row exists for the new header.
        Assert.Equal(0, App.Query("Select * from tgds_bl_edi Where ReferenceNo = '" & ref & "'").Rows.Count)

        ' A vessel typed rather than picked from the list is found when the list opens.
        Assert.Equal("ZLT OUTBOUND", UI.RunGet(Function()
                                                  ' The vessel is typed, and the dropdown is opened
                                                  ' without picking; the typed name must remain.
                                                  frm.cbVessel.Text = "ZLT OUTBOUND"
                                                  Raise(frm.cbVessel, "DropDown")
                                                  Return frm.cbVessel.Text
                                              End Function))
        UI.Run(Sub() frm.Close())
    End Sub

    ' Reopened, the declaration shows its Job No and Save Header keeps it; Add after a click on a
    ' line, then Save, adds a second line rather than renaming the clicked one.
    <Fact>
    Public Sub ReopenKeepsTheJobNoAndAddAfterALineClickAddsALine()
        Tship.Arrange()
        Dim frm = App.OpenFromMenu(Of frmTranContainer)(App.Main.TransToolStripMenuItem)
        Dim ref = UI.RunGet(Function()
                                frm.cbTranshipType.Text = "1"
                                frm.cbIndicator.Text = "28"
                                frm.txMovement.Text = "3"
                                ' The Job No is typed before the first header save, so it is saved
                                ' together with the new header.
                                frm.txJobno.Text = "JOB-ZLTG"
                                Tship.Ctl(Of Button)(frm, "btHSave").PerformClick()
                                Tship.Ctl(Of TextBox)(frm, "txTranDecNo").Text = "A0280ZLT00011"
                                frm.txNoBl.Text = "1"
                                Tship.Ctl(Of Button)(frm, "btSave").PerformClick()
                                Return frm.txRefno.Text
                            End Function)
        UI.Run(Sub() frm.Close())
        frm = CType(Tship.OpenFromMainscreen("TGDS", ref), frmTranContainer)
        Assert.Equal("JOB-ZLTG", UI.RunGet(Function() frm.txJobno.Text))
        UI.Run(Sub()
                   ' The click loads the first line into the boxes. Add then starts a new line, so
                   ' the Save below inserts a second line instead of updating the clicked one.
                   frm.lsDetail.Items(0).Selected = True
                   Raise(frm.lsDetail, "Click")
                   Tship.Ctl(Of Button)(frm, "btAdd").PerformClick()
                   Tship.Ctl(Of TextBox)(frm, "txTranDecNo").Text = "A0280ZLT00012"
                   frm.txNoBl.Text = "2"
                   Tship.Ctl(Of Button)(frm, "btSave").PerformClick()
                   ' Save Header after reopening must keep JOBNO, which is checked after the form
                   ' closes.
                   Tship.Ctl(Of Button)(frm, "btHSave").PerformClick()
                   frm.Close()
               End Sub)
        ' Ordering by tship_dec_no fixes the array order so it matches the expected pair.
        Dim lines = App.Query("Select tship_dec_no from tgds_bl_edi Where ReferenceNo = '" & ref & "' Order By tship_dec_no")
        Assert.Equal({"A0280ZLT00011", "A0280ZLT00012"}, lines.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray())
        Assert.Equal("JOB-ZLTG", App.Query("Select JOBNO from tgds_edi Where ReferenceNo = '" & ref & "'").Rows(0)(0).ToString)
    End Sub

    ' A line's B/L pair keyed in frmTranContBLDetail with apostrophes in the consignee and shipper
    ' names: saved (insert), reopened from the list, changed and saved again (update).
    <Fact>
    Public Sub BillDetailSavesAndReopensNamesWithAnApostrophe()
        Tship.Arrange()
        Dim frm = App.OpenFromMenu(Of frmTranContainer)(App.Main.TransToolStripMenuItem)
        Dim ref = UI.RunGet(Function()
                                frm.cbTranshipType.Text = "1"
                                frm.cbIndicator.Text = "28"
                                frm.txMovement.Text = "3"
                                Tship.Ctl(Of Button)(frm, "btHSave").PerformClick()
                                Tship.Ctl(Of TextBox)(frm, "txTranDecNo").Text = "A0280ZLT00031"
                                frm.txNoBl.Text = "1"
                                Tship.Ctl(Of Button)(frm, "btSave").PerformClick()
                                Return frm.txRefno.Text
                            End Function)
        Dim reopened As String = ""
        Dim ports As String = ""
        Tship.Dialog("frmTranContBLDetail", Sub(f)
                                                ' Text is set through Control, so the same helper
                                                ' works for both TextBox and ComboBox fields.
                                                Dim t = Sub(name As String, value As String) Tship.Ctl(Of Control)(f, name).Text = value
                                                t("txBLNo_im", "ZLTBL4-IN") : t("cbModTran_im", "1") : t("cbVessel_im", "ZLT INBOUND")
                                                ' The ports typed, not picked, then their lists opened and left: the typed codes stay.
                                                t("txPOD", "ZL02") : t("txPOL_ex", "ZL02")
                                                ' Each typed port's dropdown is opened and then left
                                                ' without a pick; the asserted "ZL02|ZL02|" shows
                                                ' the typed codes stayed.
                                                For Each box In {"txPOD", "txPOL_ex"}
                                                    Raise(Tship.Ctl(Of ComboBox)(f, box), "DropDown")
                                                    Raise(Tship.Ctl(Of ComboBox)(f, box), "Leave")
                                                    ports &= Tship.Ctl(Of ComboBox)(f, box).Text & "|"
                                                Next
                                                t("txPOL_im", "SGQZ2") : t("cbShed_im", "ZL01")
                                                t("txConsignee_im", "O'HARA CONSIGNEE CO") : t("cbCneeCn_im", "TH") : t("txGoods_im", "SILK FABRIC")
                                                ' The inbound gross weight is typed with a thousands
                                                ' separator, the outbound one without; the inbound
                                                ' row is asserted to hold 1250.5.
                                                t("txPackage_im", "10") : t("cbPUnit_im", "ZP") : t("txGross_im", "1,250.5") : t("cbGUnit_im", "KGM")
                                                t("cbOrigin_im", "SG") : t("cbConsignment_im", "TH")
                                                t("txBLNo_ex", "ZLTBL4-OUT") : t("cbModTran_ex", "1") : t("cbVessel_ex", "ZLT OUTBOUND") : t("txVoy_ex", "V0504")
                                                t("cbShed_ex", "ZL02") : t("txShipper_ex", "ZLT SHIPPER'S PTE") : t("cbShipCn_ex", "SG")
                                                t("txPackage_ex", "10") : t("cbPUnit_ex", "ZP") : t("txGross_ex", "1250.5") : t("cbGUnit_ex", "KGM")
                                                t("cbPurchase_ex", "TH") : t("cbDestination_ex", "SG")
                                                ' The first save inserts the B/L pair; the save
                                                ' after the reopen below updates it, so both saves
                                                ' give the same completion message.
                                                Tship.Ctl(Of Button)(f, "btSave").PerformClick()
                                                ' Reopened from the list, the names come back as typed; then changed and saved.
                                                Dim ls = Tship.Ctl(Of ListView)(f, "lsDetail")
                                                ls.Items(0).Selected = True
                                                Raise(ls, "Click")
                                                reopened = Tship.Ctl(Of TextBox)(f, "txConsignee_im").Text & "|" & Tship.Ctl(Of TextBox)(f, "txShipper_ex").Text
                                                t("txConsignee_im", "D'SOUZA TRADING") : t("txShipper_ex", "L'ETOILE PTE")
                                                Tship.Ctl(Of Button)(f, "btSave").PerformClick()
                                                Tship.Ctl(Of Button)(f, "btClose").PerformClick()
                                            End Sub)
        ' The saved line is still in the boxes: its B/L detail opens from Detail.
        UI.ClearMessages()
        ' The dialog handler registered above runs when Detail opens frmTranContBLDetail.
        UI.Run(Sub() frm.btFDA.PerformClick())
        Tship.CheckDialogs()
        ' One message per btSave in the handler: the insert, then the update.
        Assert.Equal("Save Data BL Completed | Save Data BL Completed", UI.AllMessages())
        Assert.Equal("O'HARA CONSIGNEE CO|ZLT SHIPPER'S PTE", reopened)
        Dim imRow = App.Query("Select * from tgds_imp_edi Where ReferenceNo = '" & ref & "'").Rows(0)
        Assert.Equal("ZL02|ZL02|", ports)
        ' Each row links to its partner: the inbound row holds the outbound bill in bl_no_ex, and
        ' the outbound row holds the inbound bill in bl_no_im and the inbound row's Seq.
        Assert.Equal("D'SOUZA TRADING|ZLTBL4-OUT|ZL02", imRow("ConsineeName").ToString & "|" & imRow("bl_no_ex").ToString & "|" & imRow("DischargePort").ToString)
        Assert.Equal(1250.5D, CDec(imRow("GrossWeight")))
        Dim exRow = App.Query("Select * from tgds_exp_edi Where ReferenceNo = '" & ref & "'").Rows(0)
        ' The outbound row's LoadPort is the code typed into txPOL_ex, kept after its dropdown was
        ' opened and left.
        Assert.Equal("L'ETOILE PTE|ZLTBL4-IN|" & imRow("Seq").ToString & "|ZL02", exRow("ShipperName").ToString & "|" & exRow("bl_no_im").ToString & "|" & exRow("Seq").ToString & "|" & exRow("LoadPort").ToString)
        UI.Run(Sub() frm.Close())
    End Sub
End Class
