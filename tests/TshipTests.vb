Imports System.Reflection
Imports Xunit
Imports ZenneLin

' Jobs 15-16 (issue 9), parts 1 and 3: Transshipment & Transit (frmTSHIP with frmDetailItem,
' FrmTSHIP_S_C_Pre, frmPermitDetail) and Cancel Transhipment (frmCancelTranship), from MainMenu.
Public Class TshipTests

    ''' <summary>
    ''' End-to-end path of one declaration: EnterTship fills it in through the forms, then the test
    ''' checks the five tables written, reopens it from mainscreen, exports and reads back the XML,
    ''' prints, marks it accepted and cancels it. Each stage works on the reference the earlier one
    ''' produced, so the steps cannot be reordered.
    ''' </summary>
    <Fact>
    Public Sub TshipEnteredReopenedExportedPrintedAndCancelled()
        ' Arrange reloads the ports, customers, product and applicant profile, so the lookups made
        ' by the forms resolve to the exact values the assertions below expect.
        Tship.Arrange()
        ' EnterTship derives every document number from this stem: the inbound B/L "ZLTBL1-IN",
        ' the outbound "ZLTBL1-OUT" and the permit "PMT-ZLTBL1". The queries below rebuild those
        ' same strings.
        Dim ref = Tship.EnterTship("ZLTBL1")

        ' What the forms wrote: header, goods line, inbound/outbound B/L pair, permit.
        Dim h = App.Query("Select * from tship_edi Where ReferenceNo = '" & ref & "'").Rows(0)
        ' NewHeader picks item 1 of cbIndicator, and that item is expected to carry indicator 28.
        ' The transhipment type "1" is checked next; NewHeader's Leave event fills it in.
        Assert.Equal("28", h("ProcessingIndicator").ToString)
        ' Trim lets the test accept a type stored with padding around the single character.
        Assert.Equal("1", Trim(h("TranshipmentType").ToString))
        ' This value comes from the single profile_applicant row that Arrange inserts, not from
        ' anything typed into the form.
        Assert.Equal(Tship.ApplicantTax, h("ApplicantTaxno").ToString)
        ' "ZLTUSER" is the xml_user_id_appli value that Arrange writes into the profile, copied
        ' into the header as the sender ID.
        Assert.Equal("ZLTUSER", h("SenderRegistrationID").ToString)
        ' SaveItem saved exactly one goods line, so the declaration must have exactly one
        ' tship_bl_edi row.
        Dim bl = App.Query("Select * from tship_bl_edi Where ReferenceNo = '" & ref & "'")
        Assert.Equal(1, bl.Rows.Count)
        Assert.Equal("SILK FABRIC", bl.Rows(0)("GoodsDescEN").ToString)
        ' The Thai description must come back from the database unchanged; a lossy code page would
        ' fail this comparison.
        Assert.Equal(Tship.GoodsTH, bl.Rows(0)("GoodsDescTH").ToString)
        ' The inbound half of the B/L pair that frmDetailItem saved for item 1.
        Dim imp = App.Query("Select * from tship_imp_edi Where ReferenceNo = '" & ref & "'").Rows(0)
        Assert.Equal("ZLTBL1-IN", imp("bl_no").ToString)
        Assert.Equal("ZLT CONSIGNEE CO", imp("ConsineeName").ToString)
        Assert.Equal("ZLTBL1-OUT", imp("bl_no_ex").ToString)
        ' PickPort takes the first port listed for a typed prefix, so "THQZ" and "SGQZ" must
        ' resolve to the rows Arrange inserted. POD and POL are joined into one string so a single
        ' assert checks both.
        Assert.Equal("THQZ1|SGQZ2", imp("POD").ToString & "|" & imp("POL").ToString)
        ' The outbound half of the same pair, written to its own table.
        Dim exp = App.Query("Select * from tship_exp_edi Where ReferenceNo = '" & ref & "'").Rows(0)
        Assert.Equal("ZLT SHIPPER PTE", exp("ShipperName").ToString)
        ' The outbound record points back to the inbound B/L through bl_no_im; this link is what
        ' ties the two legs together.
        Assert.Equal("ZLTBL1-IN", exp("bl_no_im").ToString)
        ' The outbound leg loads at THQZ1, the port where the inbound leg discharged, picked in
        ' the dialog with the "THQZ" prefix.
        Assert.Equal("THQZ1", exp("POL").ToString)
        ' The permit row saved by frmPermitDetail, matched on both the reference and the permit
        ' number built from the stem.
        Assert.Equal(1, App.Query("Select * from tship_permit_edi Where ReferenceNo = '" & ref & "' and PermitNo = 'PMT-ZLTBL1'").Rows.Count)

        ' Reopened from mainscreen's Transshipment tab (double-click on the search result).
        Dim frm = CType(Tship.OpenFromMainscreen("TSHIP", ref), frmTSHIP)
        ' The reopened form must load the same reference that was searched for in mainscreen.
        Assert.Equal(ref, UI.RunGet(Function() frm.txRefno.Text))
        Assert.Equal("28", UI.RunGet(Function() frm.cbIndicator.Text))
        ' One row in lsDetail matches the single tship_bl_edi row asserted above.
        Assert.Equal(1, UI.RunGet(Function() frm.lsDetail.Items.Count))

        ' Export XML: the flat file through Cls_XMLTemplate into ebxml_TSHIP_<ref>_*.XML.
        UI.ClearMessages()
        ' btXML builds the ebxml file. The confirmation text in the messages is the only sign on
        ' screen that the write succeeded.
        UI.Run(Sub() frm.btXML.PerformClick())
        Assert.Contains("Export XML File To", UI.AllMessages())
        ' ReadXml requires exactly one matching file and deletes it after reading, so a later
        ' export of the same reference is not confused with this one.
        Dim xml = Tship.ReadXml("TSHIP", ref)
        ' The reference number and processing indicator are checked as whole elements; the other
        ' values are only checked as substrings of the document.
        Assert.Contains("<ReferenceNumber>" & ref & "</ReferenceNumber>", xml)
        Assert.Contains("<ProcessingIndicator>28</ProcessingIndicator>", xml)
        Assert.Contains(Tship.ApplicantTax, xml)
        Assert.Contains("SILK FABRIC", xml)
        ' Thai goods text must come through in the XML, not just in the database.
        Assert.Contains(Tship.GoodsTH, xml)
        Assert.Contains("ZLTBL1-IN", xml)
        Assert.Contains("ZLTBL1-OUT", xml)
        Assert.Contains("ZLT CONSIGNEE CO", xml)
        Assert.Contains("ZLT SHIPPER PTE", xml)
        ' The permit number shows that the permit table, and not just the header and B/L, feeds
        ' the export.
        Assert.Contains("PMT-ZLTBL1", xml)

        ' Print opens the report form.
        UI.Run(Sub() frm.btPrint.PerformClick())
        ' CloseOpenForm returns True only when it finds and closes a visible Frm_TSHIPReport. The
        ' assert therefore both shows that Print opened the report and removes it before the next
        ' step.
        Assert.True(Tship.CloseOpenForm("Frm_TSHIPReport"))
        ' The declaration form is closed before the cancel steps, which open their own form on the
        ' same reference.
        UI.Run(Sub() frm.Close())

        ' Customs accepted it (the accept reply sets tship_dec_no), then it is cancelled.
        App.Exec("Update tship_edi Set tship_dec_no = 'A0280ZLT00001' Where ReferenceNo = '" & ref & "'")
        ' Cancel checks that frmCancelTranship shows "A0280ZLT00001" in txRCNNo. The declaration
        ' number must have been set by the update above before this call.
        Dim cancelRef = Tship.Cancel("TSHIP", ref, "A0280ZLT00001")
        ' Cancel returns the cancel form's own reference, which is different from the
        ' declaration's reference.
        Dim c = App.Query("Select * from cancel_edi Where reference_no = '" & cancelRef & "'").Rows(0)
        ' A cancelled TSHIP is stored as document type "TSHP", the same code Cancel expects at the
        ' start of the flat-file line.
        Assert.Equal("TSHP", c("document_type").ToString)
        ' reference_m links the cancel record back to the declaration it cancels.
        Assert.Equal(ref, c("reference_m").ToString)
        ' The port of discharge is copied from the declaration's inbound B/L, THQZ1.
        Assert.Equal("THQZ1", c("port_of_discharge").ToString)
    End Sub

    ' An applicant name with angle brackets is escaped, so the XML is still written.
    <Fact>
    Public Sub ApplicantNameWithAngleBracketsIsEscapedInTheXml()
        ' A fresh declaration is entered so this test does not depend on the earlier end-to-end
        ' test.
        Tship.Arrange()
        Dim ref = Tship.EnterTship("ZLTBL7")
        ' The name is changed directly in the database after entry and before reopening. The form
        ' then loads the bracketed name and uses it for the export.
        App.Exec("Update tship_edi Set ApplicantNameEN = 'ZLT <APPLICANT> CO' Where ReferenceNo = '" & ref & "'")
        ' Reopening makes the form read the changed header row, so the export uses the new name.
        Dim frm = CType(Tship.OpenFromMainscreen("TSHIP", ref), frmTSHIP)
        UI.ClearMessages()
        UI.Run(Sub() frm.btXML.PerformClick())
        ' The confirmation message shows the export did not fail on the angle brackets.
        Assert.Contains("Export XML File To", UI.AllMessages())
        ' The brackets must come out as &lt; and &gt; inside EnglishName.
        Assert.Contains("<EnglishName>ZLT &lt;APPLICANT&gt; CO</EnglishName>", Tship.ReadXml("TSHIP", ref))
        UI.Run(Sub() frm.Close())
    End Sub

    ''' <summary>
    ''' Builds a two-line declaration plus a permit, copies it, then deletes item 1 of the copy. The
    ''' test checks that the copy carries lines, job number and permits, that the remaining line and
    ''' its permit are renumbered, and that the source is left alone.
    ''' </summary>
    <Fact>
    Public Sub CopyRefCopiesTheDeclarationAndDeleteRenumbersItems()
        Tship.Arrange()
        Dim frm = App.OpenFromMenu(Of frmTSHIP)(App.Main.TransshipmentMessageToolStripMenuItem)
        UI.ClearMessages()
        ' All form steps run in one UI.RunGet call on the UI thread, and the reference is read in
        ' that same call.
        Dim ref = UI.RunGet(Function()
                                Tship.NewHeader(frm)
                                Tship.SaveItem(frm, "FIRST GOODS")
                                Tship.SaveItem(frm, "SECOND GOODS")
                                Return frm.txRefno.Text
                            End Function)
        ' Each SaveItem call adds one row, so two calls give two lines before the copy.
        Assert.Equal(2, App.Query("Select * from tship_bl_edi Where ReferenceNo = '" & ref & "'").Rows.Count)
        ' Item 1's permit is inserted straight into the table, so the copy can only carry it over
        ' by reading tship_permit_edi.
        App.Exec("INSERT INTO tship_permit_edi (ReferenceNo, ItemNo, PermitNo) VALUES ('" & ref & "', '1', 'PMT-COPY')")

        ' After btCopyRef the form switches to the new reference, so txRefno then holds the copy,
        ' not the source.
        UI.Run(Sub() Tship.Ctl(Of Button)(frm, "btCopyRef").PerformClick())
        Dim copy = UI.RunGet(Function() frm.txRefno.Text)
        Assert.NotEqual(ref, copy)
        ' The message names both references, which ties the copy to its source.
        Assert.Contains("Copy Reference : " & ref & " To Reference : " & copy & " Completed", UI.AllMessages())
        ' The copy keeps the source's indicator 28.
        Assert.Equal("28", App.Query("Select ProcessingIndicator from tship_edi Where ReferenceNo = '" & copy & "'").Rows(0)(0).ToString)
        Assert.Equal(2, App.Query("Select * from tship_bl_edi Where ReferenceNo = '" & copy & "'").Rows.Count)
        ' The job number NewHeader typed ("JOB-ZLT") is kept on screen after the copy.
        Assert.Equal("JOB-ZLT", UI.RunGet(Function() frm.txJobno.Text))
        ' Item 1's permit must exist under the copy with the same item number and permit number.
        Assert.Equal(1, App.Query("Select * from tship_permit_edi Where ReferenceNo = '" & copy & "' and ItemNo = '1' and PermitNo = 'PMT-COPY'").Rows.Count)

        ' A permit for item 2 of the copy makes the renumbering visible: after item 1 is deleted
        ' it must show up as item 1.
        App.Exec("INSERT INTO tship_permit_edi (ReferenceNo, ItemNo, PermitNo) VALUES ('" & copy & "', '2', 'PMT-SECOND')")

        ' Deleting item 1 of the copy renumbers the second goods line to item 1, and its permit
        ' with it; the deleted item's permit goes.
        UI.Run(Sub()
                   ' Selecting the row alone is not enough; the Click event is raised as well,
                   ' because loading the item into the entry fields may happen in the click
                   ' handler.
                   frm.lsDetail.Items(0).Selected = True
                   Raise(frm.lsDetail, "Click")
                   ' btDel works on whichever item the Click above loaded, here item 1.
                   Tship.Ctl(Of Button)(frm, "btDel").PerformClick()
               End Sub)
        ' Only the copy's lines are read back; the source is checked separately at the end.
        Dim left = App.Query("Select ItemNo, GoodsDescEN from tship_bl_edi Where ReferenceNo = '" & copy & "'")
        Assert.Equal(1, left.Rows.Count)
        ' ItemNo "1" holding "SECOND GOODS" shows the remaining line moved down from 2 to 1.
        Assert.Equal("1", left.Rows(0)("ItemNo").ToString)
        Assert.Equal("SECOND GOODS", left.Rows(0)("GoodsDescEN").ToString)
        Dim permits = App.Query("Select ItemNo, PermitNo from tship_permit_edi Where ReferenceNo = '" & copy & "'")
        ' Joining the rows into one string shows at once that there is exactly one permit left and
        ' that it is item 1's PMT-SECOND. Item 1's PMT-COPY was deleted with its line.
        Assert.Equal("1 PMT-SECOND", String.Join(",", permits.Rows.Cast(Of DataRow).Select(Function(r) r("ItemNo").ToString & " " & r("PermitNo").ToString)))
        ' The source reference still has both lines, so the delete touched only the copy.
        Assert.Equal(2, App.Query("Select * from tship_bl_edi Where ReferenceNo = '" & ref & "'").Rows.Count)
        UI.Run(Sub() frm.Close())
    End Sub

    <Fact>
    Public Sub ImportXmlMakesTransshipmentAndTransitDeclarationsFromAnMmanFile()
        Tship.Arrange()
        ' An MMAN XML file as customs sends it: one transhipment (3) and one transit (7) B/L.
        Dim path = Tship.MmanFile("mman_zlt.xml", "MMANZLT0001", "V0503", "2024-05-03",
                                  Tship.MmanShipment("ZLTXML-T1", "3"), Tship.MmanShipment("ZLTXML-R1", "7"))

        ' The Dialog registrations below must be made before btImXML is clicked, because that
        ' click shows frmTshipXML and the registered steps run against it.
        Dim frm = App.OpenFromMenu(Of frmTSHIP)(App.Main.TransshipmentMessageToolStripMenuItem)
        Dim counts As String = ""
        ' The steps run inside the modal dialog; counts is captured there, because the dialog's
        ' lists are gone once it closes.
        Tship.Dialog("frmTshipXML", Sub(f)
                                        Dim x = CType(f, frmTshipXML)
                                        x.txPathSource.Text = path
                                        x.btList.PerformClick()
                                        ' Button3 is clicked between listing and selecting; the
                                        ' expected counts show that the transit list then has one
                                        ' ticked row.
                                        x.Button3.PerformClick()
                                        x.btSelect.PerformClick()
                                        ' Format: listed manifests / transhipment B/Ls / transit
                                        ' B/Ls / ticked transhipment / ticked transit. The file
                                        ' has one of each movement, so "1/1/1/1/1" is expected.
                                        counts = x.lsSelect.Items.Count & "/" & x.lsTranship.Items.Count & "/" & x.lsTransit.Items.Count & "/" & x.lsTranship.CheckedItems.Count & "/" & x.lsTransit.CheckedItems.Count
                                        x.btImTranship.PerformClick()
                                        x.Button2.PerformClick()
                                    End Sub)
        ' Clicking btImXML shows the dialog and, once it closes, imports into frmTSHIP.
        UI.Run(Sub() Tship.Ctl(Of Button)(frm, "btImXML").PerformClick())
        ' CheckDialogs rethrows the first exception a dialog step caught, so a failure inside the
        ' dialog fails here instead of being lost.
        Tship.CheckDialogs()
        Assert.Equal("1/1/1/1/1", counts)
        Dim ref = UI.RunGet(Function() frm.txRefno.Text)
        ' An empty reference would mean the import created no declaration.
        Assert.NotEqual("", ref)
        ' The transhipment B/L (movement 3) gives a transhipment declaration, indicator 28.
        Assert.Equal("28", App.Query("Select ProcessingIndicator from tship_edi Where ReferenceNo = '" & ref & "'").Rows(0)(0).ToString)
        Dim imp = App.Query("Select * from tship_imp_edi Where ReferenceNo = '" & ref & "'")
        Assert.Equal(1, imp.Rows.Count)
        Assert.Equal("ZLTXML-T1", imp.Rows(0)("bl_no").ToString)
        ' The vessel name is not in the XML; "ZLT INBOUND" is what Arrange's callsign table holds
        ' for ZLTIN01, the call sign in DocumentControl.
        Assert.Equal("ZLT INBOUND", imp.Rows(0)("VesselName").ToString)
        Assert.Equal("ZLT CONSIGNEE CO", imp.Rows(0)("ConsineeName").ToString)
        Assert.Equal("ZLT SHIPPER PTE", imp.Rows(0)("ShipperName").ToString)
        ' MmanShipment builds the description as "SILK ROLLS " followed by the B/L number, so B/L
        ' ZLTXML-T1 gives "SILK ROLLS ZLTXML-T1".
        Assert.Equal("SILK ROLLS ZLTXML-T1", App.Query("Select GoodsDescEN from tship_bl_edi Where ReferenceNo = '" & ref & "'").Rows(0)(0).ToString)

        ' A second file imported into the declaration on screen becomes its item 2.
        IO.File.WriteAllText(path, IO.File.ReadAllText(path).Replace("ZLTXML-T1", "ZLTXML-T2"))
        ' The file now has ZLTXML-T2 instead of ZLTXML-T1. With the imported declaration still on
        ' screen, this import adds to that declaration instead of making a new one.
        Tship.Dialog("frmTshipXML", Sub(f)
                                        Dim x = CType(f, frmTshipXML)
                                        x.txPathSource.Text = path
                                        x.btList.PerformClick()
                                        x.btSelect.PerformClick()
                                        x.btImTranship.PerformClick()
                                    End Sub)
        UI.Run(Sub() Tship.Ctl(Of Button)(frm, "btImXML").PerformClick())
        Tship.CheckDialogs()
        ' The reference stays the same, which shows the second import joined the open declaration.
        Assert.Equal(ref, UI.RunGet(Function() frm.txRefno.Text))
        ' The goods lines are now two, and the new B/L is stored under item 2.
        Assert.Equal(2, UI.RunGet(Function() frm.lsDetail.Items.Count))
        Assert.Equal("ZLTXML-T2", App.Query("Select bl_no from tship_imp_edi Where ReferenceNo = '" & ref & "' and ItemNo = '2'").Rows(0)(0).ToString)

        ' New Reference, then the transit B/L of the file: a transit declaration (indicator 24).
        Tship.Dialog("frmTshipXML", Sub(f)
                                        ' The same file is used again, but this time its transit
                                        ' B/L is imported through btImTransit.
                                        Dim x = CType(f, frmTshipXML)
                                        x.txPathSource.Text = path
                                        x.btList.PerformClick()
                                        x.Button3.PerformClick()
                                        x.btImTransit.PerformClick()
                                    End Sub)
        ' btNew and btImXML run in one UI call, so the import goes into a blank declaration rather
        ' than the one still loaded.
        UI.Run(Sub()
                   Tship.Ctl(Of Button)(frm, "btNew").PerformClick()
                   Tship.Ctl(Of Button)(frm, "btImXML").PerformClick()
               End Sub)
        Tship.CheckDialogs()
        Dim transit = UI.RunGet(Function() frm.txRefno.Text)
        Assert.NotEqual("", transit)
        ' The transit import must get its own reference, separate from the transhipment
        ' declaration.
        Assert.NotEqual(ref, transit)
        ' The transit B/L (movement 7) gives indicator 24.
        Assert.Equal("24", App.Query("Select ProcessingIndicator from tship_edi Where ReferenceNo = '" & transit & "'").Rows(0)(0).ToString)
        Assert.Equal("ZLTXML-R1", App.Query("Select bl_no from tship_imp_edi Where ReferenceNo = '" & transit & "'").Rows(0)(0).ToString)
        UI.Run(Sub() frm.Close())
    End Sub

    ' Issue 39: only the second transhipment B/L is ticked; the item takes its goods description, an
    ' apostrophe included.
    <Fact>
    Public Sub ImportXmlTakesTheGoodsDescriptionOfTheTickedBl()
        ' Two transhipment B/Ls share the manifest. Only the second has "MEN'S SHIRTS" as its
        ' description, so which description lands shows which B/L was imported.
        Tship.Arrange()
        Dim path = Tship.MmanFile("mman_zlt39.xml", "MMANZLT0039", "V3901", "2024-05-09",
                                  Tship.MmanShipment("ZLT39-T1", "3"), Tship.MmanShipment("ZLT39-T2", "3").Replace("SILK ROLLS", "MEN'S SHIRTS"))

        ' The same XML import path as above, but here the user ticks a single row.
        Dim frm = App.OpenFromMenu(Of frmTSHIP)(App.Main.TransshipmentMessageToolStripMenuItem)
        Tship.Dialog("frmTshipXML", Sub(f)
                                        Dim x = CType(f, frmTshipXML)
                                        x.txPathSource.Text = path
                                        x.btList.PerformClick()
                                        ' Only row 1, the second B/L, is ticked by hand. The ticks
                                        ' are left as they are, so ZLT39-T1 must not be imported.
                                        x.lsTranship.Items(1).Checked = True
                                        x.btImTranship.PerformClick()
                                    End Sub)
        UI.Run(Sub() Tship.Ctl(Of Button)(frm, "btImXML").PerformClick())
        Tship.CheckDialogs()
        Dim ref = UI.RunGet(Function() frm.txRefno.Text)
        UI.Run(Sub() frm.Close())
        ' The apostrophe in "MEN'S" must survive the write to the database; the description then
        ' ends with the B/L number.
        Assert.Equal("MEN'S SHIRTS ZLT39-T2", App.Query("Select GoodsDescEN from tship_bl_edi Where ReferenceNo = '" & ref & "'").Rows(0)(0).ToString)
        ' The inbound B/L matches the ticked row, so description and B/L come from the same
        ' shipment.
        Assert.Equal("ZLT39-T2", App.Query("Select bl_no from tship_imp_edi Where ReferenceNo = '" & ref & "'").Rows(0)(0).ToString)
    End Sub

    <Fact>
    Public Sub ImportMmanMakesATransshipmentDeclarationFromAnImportManifest()
        ' Builds an import manifest straight in hman_edi and hman_bl_edi. The test then exercises
        ' the frmTshipMMAN controls, recording list and tick counts, and finally imports the
        ' transhipment B/L.
        Tship.Arrange()
        ' An import manifest (MMAN, hman_*) already in the program, with a transhipment and a transit B/L.
        Const mm As String = "ZLTMM0000001"
        ' B/L rows are deleted before the header, so rows left by an earlier run of the same
        ' reference never linger.
        App.Exec("Delete From hman_bl_edi Where reference_no = '" & mm & "'")
        App.Exec("Delete From hman_edi Where reference_no = '" & mm & "'")
        ' The call sign ZLTIN01 is set in the header only. The vessel name checked later must come
        ' from Arrange's callsign table.
        App.Exec("Insert INTO hman_edi(seq_no,reference_no,received_ctrn_no,voyage,callsign,arrival_date,processing_indicator,port_of_discharge,company_tax_no,company_branch) " &
                 "values(1,'" & mm & "','MMANZLT01','V0504','ZLTIN01','2024-05-04 00:00:00','23','THQZ1','0105599999999','000000')")
        ' Each entry is "B/L|cargo movement|seq_no": "ZLTMM-T1|3|1" is a transhipment at seq 1,
        ' and "ZLTMM-R1|7|2" a transit at seq 2.
        For Each bl In {"ZLTMM-T1|3|1", "ZLTMM-R1|7|2"}
            Dim p = bl.Split("|"c)
            ' The B/L number goes into goods_desc and marks_no, so each line can be traced back to
            ' its B/L.
            App.Exec("Insert INTO hman_bl_edi(seq_no,reference_no,bl_no,pol,port_of_discharge,applicant_detail,cnee_detail,cnee_country,cargo_movment,goods_desc,marks_no,no_of_pkg,pkg_unit,gwt,wt_unit,shed_no,consignee_code,shipping_code) " &
                     "values(" & p(2) & ",'" & mm & "','" & p(0) & "','SGQZ2','THQZ1','ZLT SHIPPER PTE','ZLT CONSIGNEE CO','TH','" & p(1) & "','SILK BALES " & p(0) & "','MARKS " & p(0) & "',5,'ZP',500,'KGM','ZL01','ZLTCNEE01','ZLTSHPR01')")
        Next

        ' The same frmTSHIP entry point as the XML import, but here btImMMAN opens frmTshipMMAN.
        Dim frm = App.OpenFromMenu(Of frmTSHIP)(App.Main.TransshipmentMessageToolStripMenuItem)
        ' seen collects one string per step; the expected array at the end gives the order.
        Dim seen As New List(Of String)
        ' All the steps below run in a single session of the dialog.
        Tship.Dialog("frmTshipMMAN", Sub(f)
                                         Dim x = CType(f, frmTshipMMAN)
                                         ' Picking a manifest is wrapped in a lambda because
                                         ' btClear wipes the selection and it has to be done
                                         ' again.
                                         Dim pickManifest = Sub()
                                                                x.cbRefno.Text = mm
                                                                x.btList.PerformClick()
                                                                x.lsSelect.Items(0).Selected = True
                                                                ' Raising Click on the selected row is what fills
                                                                ' the transhipment and transit lists; without it
                                                                ' both would stay empty.
                                                                Raise(x.lsSelect, "Click")
                                                            End Sub
                                         pickManifest()
                                         ' Expected "1/1": one B/L of each movement under the
                                         ' manifest.
                                         seen.Add(x.lsTranship.Items.Count & "/" & x.lsTransit.Items.Count)
                                         x.Button3.PerformClick()
                                         ' Expected "1": after Button3 the transit list has one
                                         ' ticked row.
                                         seen.Add(x.lsTransit.CheckedItems.Count.ToString)
                                         x.Button4.PerformClick()
                                         ' Expected "0": after Button4 none is ticked.
                                         seen.Add(x.lsTransit.CheckedItems.Count.ToString)
                                         x.btClear.PerformClick()
                                         ' Expected "0/0/0/": btClear empties all three lists and
                                         ' the reference box, so the joined string ends in a bare
                                         ' slash.
                                         seen.Add(x.lsSelect.Items.Count & "/" & x.lsTranship.Items.Count & "/" & x.lsTransit.Items.Count & "/" & x.cbRefno.Text)
                                         ' A call sign typed that is not in the callsign table lists nothing.
                                         TypeAndLeave(x.cbCallsign, "ZLTNONE")
                                         ' The call sign is not in the callsign table, so listing
                                         ' should find nothing.
                                         x.btList.PerformClick()
                                         ' Expected "0" manifests for that call sign.
                                         seen.Add(x.lsSelect.Items.Count.ToString)
                                         ' The manifest is picked again, because both btClear and
                                         ' the unknown call sign left the lists empty.
                                         pickManifest()
                                         x.btSelect.PerformClick()
                                         ' List again clears the manifest's selection; the ticked bills still import.
                                         x.btList.PerformClick()
                                         x.btImTranship.PerformClick()
                                     End Sub)
        ' btImMMAN shows the dialog registered above and imports what it returns.
        UI.Run(Sub() Tship.Ctl(Of Button)(frm, "btImMMAN").PerformClick())
        Tship.CheckDialogs()
        ' The expected array follows the five seen.Add calls in order.
        Assert.Equal({"1/1", "1", "0", "0/0/0/", "0"}, seen.ToArray())
        Dim ref = UI.RunGet(Function() frm.txRefno.Text)
        Assert.NotEqual("", ref)
        Assert.Equal("SILK BALES ZLTMM-T1", App.Query("Select GoodsDescEN from tship_bl_edi Where ReferenceNo = '" & ref & "'").Rows(0)(0).ToString)
        Dim imp = App.Query("Select * from tship_imp_edi Where ReferenceNo = '" & ref & "'")
        Assert.Equal(1, imp.Rows.Count)
        Assert.Equal("ZLTMM-T1", imp.Rows(0)("bl_no").ToString)
        ' As with the XML import, the vessel name is looked up from the manifest's call sign
        ' ZLTIN01.
        Assert.Equal("ZLT INBOUND", imp.Rows(0)("VesselName").ToString)
        Assert.Equal("ZLT CONSIGNEE CO", imp.Rows(0)("ConsineeName").ToString)
        UI.Run(Sub() frm.Close())
        ' The import leaves no deposit amount; reopened, the declaration still shows its XML User ID.
        frm = CType(Tship.OpenFromMainscreen("TSHIP", ref), frmTSHIP)
        ' ZLTUSER is the xml_user_id_appli value from Arrange's profile row.
        Assert.Equal("ZLTUSER", UI.RunGet(Function() frm.txUserId.Text))
        UI.Run(Sub() frm.Close())
    End Sub

    <Fact>
    Public Sub ImportMmanMakesATransitDeclarationFromATransitOnlyManifest()
        ' A manifest with a single transit B/L, imported through btImTransit, must give a transit
        ' declaration.
        Tship.Arrange()
        ' An import manifest whose only B/L is a transit one (7), with no gross weight.
        Const mm As String = "ZLTMM0000002"
        App.Exec("Delete From hman_bl_edi Where reference_no = '" & mm & "'")
        App.Exec("Delete From hman_edi Where reference_no = '" & mm & "'")
        ' seq_no 2 and reference ZLTMM0000002 keep these rows apart from the manifest in the
        ' previous test.
        App.Exec("Insert INTO hman_edi(seq_no,reference_no,received_ctrn_no,voyage,callsign,arrival_date,processing_indicator,port_of_discharge,company_tax_no,company_branch) " &
                 "values(2,'" & mm & "','MMANZLT02','V0505','ZLTIN01','2024-05-05 00:00:00','23','THQZ1','0105599999999','000000')")
        ' applicant_detail, cnee_detail and gwt are not inserted. The gross weight stays empty,
        ' and the applicant name checked below, "ZLT APPLICANT CO", equals profile_applicant's
        ' ApplicantNameEN from Arrange.
        App.Exec("Insert INTO hman_bl_edi(seq_no,reference_no,bl_no,pol,port_of_discharge,cargo_movment,goods_desc,marks_no,no_of_pkg,pkg_unit,wt_unit,shed_no,consignee_code,shipping_code) " &
                 "values(1,'" & mm & "','ZLTMM-R2','SGQZ2','THQZ1','7','SILK BALES ZLTMM-R2','MARKS',5,'ZP','KGM','ZL01','ZLTCNEE01','ZLTSHPR01')")

        Dim frm = App.OpenFromMenu(Of frmTSHIP)(App.Main.TransshipmentMessageToolStripMenuItem)
        Tship.Dialog("frmTshipMMAN", Sub(f)
                                         Dim x = CType(f, frmTshipMMAN)
                                         x.cbRefno.Text = mm
                                         x.btList.PerformClick()
                                         x.lsSelect.Items(0).Selected = True
                                         Raise(x.lsSelect, "Click")
                                         ' As in the previous test, Button3 is clicked before the
                                         ' transit import so the transit B/L is ticked.
                                         x.Button3.PerformClick()
                                         x.btImTransit.PerformClick()
                                     End Sub)
        UI.Run(Sub() Tship.Ctl(Of Button)(frm, "btImMMAN").PerformClick())
        Tship.CheckDialogs()
        Dim ref = UI.RunGet(Function() frm.txRefno.Text)
        ' The header's applicant and the goods item come from the transit B/L; the B/L goes in
        ' with no gross weight.
        Assert.Equal("ZLT APPLICANT CO", App.Query("Select ApplicantNameEN from tship_edi Where ReferenceNo = '" & ref & "' and TranshipmentType = '2'").Rows(0)(0).ToString)
        ' The goods line takes its description from goods_desc of the single B/L.
        Assert.Equal("SILK BALES ZLTMM-R2", App.Query("Select GoodsDescEN from tship_bl_edi Where ReferenceNo = '" & ref & "'").Rows(0)(0).ToString)
        Dim imp = App.Query("Select bl_no, GrossWeight from tship_imp_edi Where ReferenceNo = '" & ref & "'")
        Assert.Equal("ZLTMM-R2", imp.Rows(0)("bl_no").ToString)
        ' With no gwt in the source row, GrossWeight is stored as database null rather than zero.
        Assert.True(IsDBNull(imp.Rows(0)("GrossWeight")))
        UI.Run(Sub() frm.Close())
    End Sub

    ''' <summary>
    ''' Each rule is tried in turn on an empty form. The test expects exactly six refusal messages
    ''' in order and no new tship_edi row, then a second batch that covers the goods-line rules.
    ''' </summary>
    <Fact>
    Public Sub HeaderAndItemRulesRefuseBeforeSaving()
        Tship.Arrange()
        ' The row count is taken before the form opens, so the final comparison shows that no
        ' refused save wrote a header.
        Dim before = App.Query("Select * from tship_edi").Rows.Count
        Dim frm = App.OpenFromMenu(Of frmTSHIP)(App.Main.TransshipmentMessageToolStripMenuItem)
        UI.ClearMessages()
        UI.Run(Sub()
                   ' The header save button is looked up once and reused for every attempt below.
                   Dim hsave = Tship.Ctl(Of Button)(frm, "btHSave")
                   ' A goods line before the header is saved.
                   Tship.Ctl(Of Button)(frm, "btSave").PerformClick()
                   ' No transhipment type.
                   hsave.PerformClick()
                   ' Type without processing indicator.
                   frm.cbTranshipType.Text = "2"
                   ' Every click leaves exactly one message, so the index of each message matches
                   ' the order of the attempts.
                   hsave.PerformClick()
                   ' Guarantee method A takes only C, B or M; method H only C, E or O.
                   frm.cbIndicator.Text = "24"
                   ' Method A with type E breaks the A rule (C, B or M allowed).
                   frm.txGMethod.Text = "A"
                   frm.txGType.Text = "E"
                   hsave.PerformClick()
                   ' Method H with type B breaks the H rule (C, E or O allowed).
                   frm.txGMethod.Text = "H"
                   frm.txGType.Text = "B"
                   hsave.PerformClick()
                   ' Type E needs the bank account.
                   frm.txGType.Text = "E"
                   ' Type E is allowed for method H, so the only remaining complaint is the
                   ' missing bank account.
                   hsave.PerformClick()
               End Sub)
        ' Six clicks, six messages: one per refused attempt, in click order.
        Dim msgs = UI.Messages.ToArray()
        Assert.Equal(6, msgs.Length)
        Assert.Equal("ยังไม่บันทึกส่วนของ Header กรุณาบันทึกก่อน", msgs(0))
        Assert.Equal("กรุณาใส่ค่า Transhipment Type ก่อน Save ", msgs(1))
        Assert.Equal("กรุณาใส่ค่า Processing Indicator ก่อน Save ", msgs(2))
        Assert.StartsWith("Guarantee Method = A กรุณาใส่ค่า Guarantee Type = C, B หรือ M", msgs(3))
        Assert.StartsWith("Guarantee Method = H กรุณาใส่ค่า Guarantee Type = C, E หรือ O", msgs(4))
        Assert.StartsWith("Guarantee Type = E กรุณาใส่ค่า Guarantee Bank Account No", msgs(5))
        ' The header count is unchanged, so none of the six attempts saved.
        Assert.Equal(before, App.Query("Select * from tship_edi").Rows.Count)

        ' A transit line (indicator 24) needs tariff, sequence, stat code, both descriptions and a
        ' remark; the product picker (Master_Product) fills all but the remark. A transhipment line
        ' (28) needs only the descriptions.
        UI.ClearMessages()
        ' The product picker is registered before btPD is clicked inside the RunGet below; it
        ' chooses the row listed for product ZLTPD01.
        Tship.Dialog("Master_Product", Sub(p)
                                           Tship.Ctl(Of TextBox)(p, "txt_carCode").Text = "ZLTPD01"
                                           Tship.Ctl(Of Button)(p, "btn_list").PerformClick()
                                           Dim ls = Tship.Ctl(Of ListView)(p, "lst_Customer")
                                           ls.Items(0).Selected = True
                                           Raise(ls, "Click")
                                           Tship.Ctl(Of Button)(p, "btn_select").PerformClick()
                                       End Sub)
        ' Trace of the messages: the header saves (message 0); btSave without tariff is refused
        ' (1); btPD fills the product fields, and btSave is refused for the missing remark (2);
        ' with the remark it saves (3). After switching to 28, a line with only the Thai
        ' description is refused (4).
        Dim ref = UI.RunGet(Function()
                                ' The guarantee fields left over from the refused attempts are
                                ' cleared, so the header passes its checks.
                                frm.txGMethod.Text = ""
                                frm.txGType.Text = ""
                                Tship.Ctl(Of Button)(frm, "btHSave").PerformClick()
                                Tship.Ctl(Of Button)(frm, "btSave").PerformClick()
                                frm.btPD.PerformClick()
                                Tship.Ctl(Of Button)(frm, "btSave").PerformClick()
                                Tship.Ctl(Of TextBox)(frm, "txRemark").Text = "ZLT TRANSIT"
                                Tship.Ctl(Of Button)(frm, "btSave").PerformClick()
                                ' From here on the line is a transhipment line, so the tariff
                                ' fields are no longer required but both descriptions still are.
                                frm.cbIndicator.Text = "28"
                                Tship.Ctl(Of Button)(frm, "btAdd").PerformClick()
                                Tship.Ctl(Of TextBox)(frm, "txtGoodsDescTH").Text = Tship.GoodsTH
                                Tship.Ctl(Of Button)(frm, "btSave").PerformClick()
                                Return frm.txRefno.Text
                            End Function)
        Tship.CheckDialogs()
        msgs = UI.Messages.ToArray()
        ' Five messages, matching the trace above.
        Assert.Equal(5, msgs.Length)
        Assert.StartsWith("Save Header Completed To Reference No : ", msgs(0))
        Assert.Equal("กรุณาใส่ค่า รหัสพิกัดศุลกากร ก่อน Save ", msgs(1))
        Assert.Equal("กรุณาใส่ค่า Remark ก่อน Save ", msgs(2))
        ' The transit line saves as "Update Detail Completed" on the third btSave.
        Assert.Equal("Update Detail Completed", msgs(3))
        Assert.Equal("กรุณาใส่ค่า Goods Desc.(E) ก่อน Save ", msgs(4))
        Dim lines = App.Query("Select * from tship_bl_edi Where ReferenceNo = '" & ref & "'")
        ' Only the transit line was saved; the transhipment line without an English description
        ' wrote nothing.
        Assert.Equal(1, lines.Rows.Count)
        ' These are the tblProduct values Arrange inserts for ZLTPD01: tariff 500720, seq 00000,
        ' stat 000, English "SILK YARN". The remark is the one typed after the picker.
        Assert.Equal("ZLTPD01|500720|00000|000|SILK YARN|ZLT TRANSIT", String.Join("|", {"ProductCode", "TariffCode", "TariffSequence", "StatisticalCode", "GoodsDescEN", "Remark"}.Select(Function(c) lines.Rows(0)(c).ToString)))
        UI.Run(Sub() frm.Close())
    End Sub

    ''' <summary>
    ''' Refusals in frmDetailItem for an item's B/L pair, and in frmCancelTranship before a document
    ''' type is chosen.
    ''' </summary>
    <Fact>
    Public Sub DetailItemAndCancelRulesRefuseBeforeSaving()
        Tship.Arrange()
        Dim frm = App.OpenFromMenu(Of frmTSHIP)(App.Main.TransshipmentMessageToolStripMenuItem)
        UI.ClearMessages()
        ' The item is selected so that btFDA opens frmDetailItem for it.
        Dim ref = UI.RunGet(Function()
                                Tship.NewHeader(frm)
                                Tship.SaveItem(frm, "RULE GOODS")
                                frm.lsDetail.Items(0).Selected = True
                                Return frm.txRefno.Text
                            End Function)
        ' frmDetailItem: inbound B/L first, then a mode 3/4 inbound B/L needs its master B/L.
        Dim shown As New List(Of String)
        ' The messages are cleared inside the dialog and copied into shown before it closes, so
        ' only the two refusals are kept.
        Tship.Dialog("frmDetailItem", Sub(f)
                                          UI.ClearMessages()
                                          ' The first save has no inbound B/L and must be refused.
                                          Tship.Ctl(Of Button)(f, "btSave").PerformClick()
                                          Tship.Ctl(Of TextBox)(f, "txBLNo_im").Text = "ZLTRULE-IN"
                                          ' Modes 3 and 4 need a master B/L. Mode 4 without one is
                                          ' refused even though the B/L number is filled.
                                          Tship.Ctl(Of ComboBox)(f, "cbModTran_im").Text = "4"
                                          Tship.Ctl(Of Button)(f, "btSave").PerformClick()
                                          shown.AddRange(UI.Messages)
                                          Tship.Ctl(Of Button)(f, "btClose").PerformClick()
                                      End Sub)
        ' btFDA shows frmDetailItem, which runs the steps registered above.
        UI.Run(Sub() frm.btFDA.PerformClick())
        Tship.CheckDialogs()
        Assert.Equal("กรุณาบันทึก BL No ขาเข้าก่อนทำการบันทึก", shown(0))
        Assert.StartsWith("กรุณาบันทึก Mode of Transport ขาเข้า = 3,4 กรุณาบันทึก MBL No.", shown(1))
        ' Both saves were refused, so no inbound B/L row exists for the reference.
        Assert.Equal(0, App.Query("Select * from tship_imp_edi Where ReferenceNo = '" & ref & "'").Rows.Count)
        UI.Run(Sub() frm.Close())

        ' frmCancelTranship: Select Document needs the document type first.
        Dim fc = App.OpenFromMenu(Of frmCancelTranship)(App.Main.CancelTranshipmentToolStripMenuItem)
        UI.ClearMessages()
        ' With cbDoctype empty, Select refuses with a message.
        UI.Run(Sub() fc.btSelect.PerformClick())
        Assert.Equal("เลือก Doc Type ก่อนทำการ Cancel", UI.AllMessages())
        ' frmSelectdata must not be visible; the refusal happens before any document list is
        ' shown.
        Assert.False(UI.RunGet(Function() Application.OpenForms.Cast(Of Form).Any(Function(f) TypeOf f Is frmSelectdata AndAlso f.Visible)))
        UI.Run(Sub() fc.Close())
    End Sub
End Class

' Steps a person takes in the transshipment forms, shared by TshipTests and TgdsTests (a class, so
' its names do not clash with other test modules).
Friend NotInheritable Class Tship
    ''' <summary>
    ''' The applicant tax number Arrange puts in the profile, used again by the header and
    ''' cancel-file assertions.
    ''' </summary>
    Public Const ApplicantTax As String = "0105500012345"
    ''' <summary>
    ''' The Thai goods description used by SaveItem, the product row and the assertions.
    ''' </summary>
    Public Const GoodsTH As String = "ผ้าไหมไทย"
    ''' <summary>
    ''' Errors caught inside dialog steps are kept here until CheckDialogs reports them; the list is
    ''' shared by every test using Tship, and access is locked.
    ''' </summary>
    Private Shared ReadOnly dialogErrors As New List(Of Exception)

    ''' <summary>
    ''' Reaches a named control on a form through UI.Field, so controls that are not public can
    ''' still be driven.
    ''' </summary>
    Public Shared Function Ctl(Of T)(ByVal owner As Object, ByVal name As String) As T
        Return UI.Field(Of T)(owner, name)
    End Function

    ' A modal dialog's steps; a failure closes the dialog and is reported by CheckDialogs.
    Public Shared Sub Dialog(ByVal formName As String, ByVal steps As Action(Of Form))
        ' UI.OnDialog runs the callback with the form named formName. The Try keeps a failing step
        ' from leaving a modal dialog open, which would block the caller's click.
        UI.OnDialog(formName, Sub(f)
                                  Try
                                      steps(f)
                                  Catch ex As Exception
                                      ' The exception is only stored here; it is thrown later from
                                      ' CheckDialogs on the test thread.
                                      SyncLock dialogErrors
                                          dialogErrors.Add(ex)
                                      End SyncLock
                                      ' Closing the form ends ShowDialog, so the click that opened
                                      ' the dialog can return.
                                      f.Close()
                                  End Try
                              End Sub)
    End Sub

    ' Also disposes the closed default instances of the dialogs (ShowDialog only hides them), as
    ' otherwise their finalizers run at the end of the test run against owners already torn down.
    Public Shared Sub CheckDialogs()
        ' The disposal runs on the UI thread, where the forms were created.
        UI.Run(Sub()
                   ' My.Forms holds the project's default form instances.
                   Dim forms = Global.ZenneLin.My.MyProject.Forms
                   For Each name In {"FrmTSHIP_S_C_Pre", "frmSelectdata", "frmDetailItem", "frmPermitDetail", "frmImportTSHIP", "frmTranContBLDetail", "frmTshipXML", "frmTshipMMAN", "Master_Product", "frmUpdateConlist", "fromPort"}
                       ' The m_<name> backing field is read instead of the property, because the
                       ' property getter would create a new instance when none exists.
                       Dim fld = forms.GetType().GetField("m_" & name, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance)
                       Dim f = CType(fld.GetValue(forms), Form)
                       ' Setting the My.Forms property to Nothing disposes the instance and clears
                       ' it. A form that is still visible is skipped.
                       If f IsNot Nothing AndAlso Not f.Visible Then forms.GetType().GetProperty(name).SetValue(forms, Nothing, Nothing)
                   Next
               End Sub)
        ' Only the first stored error is thrown, with its full text, and the list is cleared. A
        ' failure therefore does not show up again in the next CheckDialogs.
        SyncLock dialogErrors
            If dialogErrors.Count > 0 Then
                Dim ex = dialogErrors(0)
                dialogErrors.Clear()
                Throw New Exception("dialog step failed: " & ex.ToString, ex)
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' All test files go under TshipTest in the program folder; Folder("") returns that folder
    ''' itself.
    ''' </summary>
    Public Shared Function Folder(ByVal name As String) As String
        Return IO.Path.Combine(UI.AppDir, "TshipTest", name)
    End Function

    ' Master data the forms look codes up in, and the applicant profile as Configuration >
    ' Applicant Profile (Companyconfig) saves it: one row, flat-file paths under the program folder.
    Public Shared Sub Arrange()
        ' The program is started before any database work.
        App.Start()
        ' A new document: no reference handed on by an earlier job.
        modGParam.sReferenceNo = ""
        ' Each Exec removes the row by key, then inserts it. Repeated runs leave one row per key
        ' with exactly these values.
        Exec("port", "port_code", "THQZ1", "Insert INTO port(port_code,country_code,port_name) values('THQZ1','TH','ZLT LAEM CHABANG')")
        Exec("port", "port_code", "SGQZ2", "Insert INTO port(port_code,country_code,port_name) values('SGQZ2','SG','ZLT SINGAPORE')")
        Exec("port_lodgement", "lodgement_code", "ZL01", "Insert INTO port_lodgement(lodgement_code,lodgement_name) values('ZL01','ZLT SHED IN')")
        Exec("port_lodgement", "lodgement_code", "ZL02", "Insert INTO port_lodgement(lodgement_code,lodgement_name) values('ZL02','ZLT SHED OUT')")
        Exec("unit", "unit_code", "ZP", "Insert INTO unit(unit_code,unit_name) values('ZP','ZLT PACKAGE')")
        Exec("country", "country_code", "TH", "Insert INTO country(country_code,country_name) values('TH','THAILAND')")
        Exec("country", "country_code", "SG", "Insert INTO country(country_code,country_name) values('SG','SINGAPORE')")
        Exec("callsign", "callsign", "ZLTIN01", "Insert INTO callsign(callsign,vessel) values('ZLTIN01','ZLT INBOUND')")
        Exec("callsign", "callsign", "ZLTOUT01", "Insert INTO callsign(callsign,vessel) values('ZLTOUT01','ZLT OUTBOUND')")
        ' The consignee and shipper are the customers PickCustomer finds by name in the detail
        ' dialog.
        Exec("customer", "cust_code", "ZLTCNEE01", "Insert INTO customer(cust_code,cust_type,cust_name,cust_address,district,sub_province,province,post_code,cust_country,company_tax_no) values('ZLTCNEE01','C','ZLT CONSIGNEE CO','1 ZLT ROAD','BANGRAK','SILOM','BANGKOK','10500','TH','0105511111111')")
        Exec("customer", "cust_code", "ZLTSHPR01", "Insert INTO customer(cust_code,cust_type,cust_name,cust_address,district,sub_province,province,post_code,cust_country,company_tax_no) values('ZLTSHPR01','S','ZLT SHIPPER PTE','2 ZLT STREET','','','SINGAPORE','018956','SG','')")
        ' The product ZLTPD01 is what the Master_Product picker returns; its tariff fields are
        ' asserted in HeaderAndItemRulesRefuseBeforeSaving.
        Exec("tblProduct", "ProductID", "ZLTPD01", "Insert INTO tblProduct(ProductID,TariffCode,StatisticalCode,TariffSeq,DescTH,DescEN) values('ZLTPD01','500720','000','00000','" & GoodsTH & "','SILK YARN')")
        Exec("tblAuthority", "AuthorityTaxNo", "0994000165501", "Insert INTO tblAuthority(AuthorityTaxNo,AuthorityName) values('0994000165501','ZLT AUTHORITY')")
        ' The test folder must exist before files or flat-file paths point into it.
        IO.Directory.CreateDirectory(Folder(""))
        ' All applicant profiles are removed, so the insert below leaves exactly one row.
        App.Exec("Delete from profile_applicant ")
        ' The profile's TSHIP, TGDS and cancel flat-file paths point into the test folder; Cancel
        ' later reads CANCELTS95.TXT from there.
        App.Exec("Insert INTO profile_applicant(ApplicantTaxno,ApplicantBranch,ApplicantNameEN,ApplicantNameTH,ApplicantAddress,ApplicantDistrict" &
                 ",ApplicantSubprovince,ApplicantProvince,ApplicantPostcode,ApplicantCountry,BrokerTaxno,BrokerBranch,BrokerName,tship_xml_file,tgds_xml_file,brokerFlag,cancel_xml_file)" &
                 "Values('" & ApplicantTax & "','000000','ZLT APPLICANT CO','บริษัท แซดแอลที จำกัด','9 ZLT TOWER','PATHUMWAN','LUMPHINI','BANGKOK','10330','TH','','','','" &
                 Folder("TSHIP95.TXT") & "','" & Folder("TGDS95.TXT") & "','0','" & Folder("CANCELTS95.TXT") & "')")
        ' The XML user ID is set in a separate update, and the tests expect it as ZLTUSER on the
        ' header and on the reopened form.
        App.Exec("Update profile_applicant Set xml_user_id_appli = 'ZLTUSER'")
    End Sub

    ''' <summary>
    ''' Deletes by key, then inserts, so the insert cannot clash with an existing row for that key.
    ''' </summary>
    Private Shared Sub Exec(ByVal table As String, ByVal keyCol As String, ByVal key As String, ByVal insert As String)
        App.Exec("Delete From " & table & " Where " & keyCol & " = '" & key & "'")
        App.Exec(insert)
    End Sub

    ' New Reference, then a transhipment header (indicator 28, type 1 follows on Leave), saved.
    Public Shared Sub NewHeader(ByVal frm As frmTSHIP)
        ' btNew clears the form and gives it a new reference before the header is filled.
        Ctl(Of Button)(frm, "btNew").PerformClick()
        ' Item 1 of cbIndicator is the one the tests expect to store as 28.
        App.Pick(frm.cbIndicator, 1)
        ' Raising Leave lets the form's handler react to the indicator; per the note above, the
        ' type follows from it.
        Raise(frm.cbIndicator, "Leave")
        frm.txJobno.Text = "JOB-ZLT"
        ' Saving the header here gives the form its reference, which the goods lines need before
        ' they can save.
        Ctl(Of Button)(frm, "btHSave").PerformClick()
    End Sub

    ' Add, then a goods line saved (transhipment lines need both descriptions).
    Public Shared Sub SaveItem(ByVal frm As frmTSHIP, ByVal goodsEN As String)
        ' btAdd starts a new item, so each call adds a line instead of overwriting the selected
        ' one.
        Ctl(Of Button)(frm, "btAdd").PerformClick()
        Ctl(Of TextBox)(frm, "txtGoodsDescTH").Text = GoodsTH
        Ctl(Of TextBox)(frm, "txGoodsDescEN").Text = goodsEN
        ' A remark is filled as well, so the same helper also meets the remark rule of transit
        ' lines.
        Ctl(Of TextBox)(frm, "txRemark").Text = "ZLT REMARK"
        Ctl(Of Button)(frm, "btSave").PerformClick()
    End Sub

    ' Picks a customer in FrmTSHIP_S_C_Pre by name: List, select, "C >", Ok.
    Private Shared Sub PickCustomer(ByVal name As String)
        ' Registers the steps; FrmTSHIP_S_C_Pre only runs them when the caller then clicks the
        ' party button in frmDetailItem.
        Dialog("FrmTSHIP_S_C_Pre", Sub(p)
                                       Ctl(Of TextBox)(p, "txt_carName").Text = name
                                       Ctl(Of Button)(p, "btn_list").PerformClick()
                                       Dim ls = Ctl(Of ListView)(p, "lsCustomer")
                                       ' The first customer listed for the name is taken, so the
                                       ' name must be unique enough among customers.
                                       ls.Items(0).Selected = True
                                       Ctl(Of Button)(p, "Button2").PerformClick()
                                       Ctl(Of Button)(p, "btOk").PerformClick()
                                   End Sub)
    End Sub

    ' Picks the first port fromPort lists for the typed prefix, then Ok.
    Public Shared Sub PickPort()
        ' Like PickCustomer, it only registers; the F3 button clicked next shows fromPort, which
        ' takes the first listed port.
        Dialog("fromPort", Sub(p)
                               Dim ls = Ctl(Of ListView)(p, "lsPort")
                               ls.Items(0).Selected = True
                               Ctl(Of Button)(p, "btOk").PerformClick()
                           End Sub)
    End Sub

    ' A whole TSHIP declaration entered as a person does, from MainMenu > Transshipment & Transit
    ' Message: header, one goods line, its inbound/outbound B/L (Detail Item, parties picked in
    ' FrmTSHIP_S_C_Pre) and a permit (Permit Detail). Returns the reference number.
    Public Shared Function EnterTship(ByVal bl As String) As String
        ' Opens a fresh frmTSHIP from the main menu each time, so every call makes a new
        ' declaration.
        Dim frm = App.OpenFromMenu(Of frmTSHIP)(App.Main.TransshipmentMessageToolStripMenuItem)
        UI.ClearMessages()
        UI.Run(Sub()
                   NewHeader(frm)
                   SaveItem(frm, "SILK FABRIC")
                   ' Selecting and clicking item 1 loads it, so btFDA and btSource below work on
                   ' item 1.
                   frm.lsDetail.Items(0).Selected = True
                   Raise(frm.lsDetail, "Click")
               End Sub)
        Dim ref = UI.RunGet(Function() frm.txRefno.Text)
        ' The confirmation contains the reference, which shows the header saved under that number.
        Assert.Contains("Save Header Completed To Reference No : " & ref, UI.AllMessages())
        ' txItem "1" shows the click loaded the first goods line.
        Assert.Equal("1", UI.RunGet(Function() frm.txItem.Text))

        ' Every step below runs inside frmDetailItem, opened by btFDA. Each PickPort and
        ' PickCustomer is registered just before the button that shows its dialog.
        Dialog("frmDetailItem", Sub(f)
                                    Ctl(Of TextBox)(f, "txBLNo_im").Text = bl & "-IN"
                                    Ctl(Of ComboBox)(f, "cbModTran_im").Text = "1"
                                    Ctl(Of ComboBox)(f, "cbVessel_im").Text = "ZLT INBOUND"
                                    ' Ports are picked with the F3 buttons beside the boxes (fromPort, code prefix typed first).
                                    Ctl(Of TextBox)(f, "txPOD_im").Text = "THQZ"
                                    PickPort()
                                    Ctl(Of Button)(f, "btF3_im").PerformClick()
                                    Ctl(Of DateTimePicker)(f, "dtpArrival_im").Value = New Date(2024, 5, 2)
                                    PickCustomer("ZLT CONSIGNEE")
                                    Ctl(Of Button)(f, "btConsignee_im").PerformClick()
                                    Ctl(Of TextBox)(f, "txShipMarks_im").Text = "ZLT MARKS"
                                    Ctl(Of TextBox)(f, "txPOL_im").Text = "SGQZ"
                                    PickPort()
                                    Ctl(Of Button)(f, "btF31_im").PerformClick()
                                    Ctl(Of ComboBox)(f, "cbShed_im").Text = "ZL01"
                                    Ctl(Of TextBox)(f, "txPackage_im").Text = "10"
                                    Ctl(Of ComboBox)(f, "cbPUnit_im").Text = "ZP"
                                    ' The same 1250.5 gross and 10 packages go on both legs.
                                    Ctl(Of TextBox)(f, "txGross_im").Text = "1250.5"
                                    Ctl(Of ComboBox)(f, "cbGUnit_im").Text = "KGM"
                                    Ctl(Of ComboBox)(f, "cbOrigin_im").Text = "SG"
                                    Ctl(Of ComboBox)(f, "cbConsignment_im").Text = "SG"
                                    Ctl(Of TextBox)(f, "txBLNo_ex").Text = bl & "-OUT"
                                    Ctl(Of ComboBox)(f, "cbModTran_ex").Text = "1"
                                    Ctl(Of ComboBox)(f, "cbVessel_ex").Text = "ZLT OUTBOUND"
                                    Ctl(Of TextBox)(f, "txVoy_ex").Text = "V0501"
                                    Ctl(Of TextBox)(f, "txPOL_ex").Text = "THQZ"
                                    PickPort()
                                    Ctl(Of Button)(f, "btF3_ex").PerformClick()
                                    Ctl(Of DateTimePicker)(f, "dtpDeparture_ex").Value = New Date(2024, 5, 6)
                                    PickCustomer("ZLT SHIPPER")
                                    Ctl(Of Button)(f, "btShipper_ex").PerformClick()
                                    Ctl(Of ComboBox)(f, "cbShed_ex").Text = "ZL02"
                                    Ctl(Of TextBox)(f, "txPackage_ex").Text = "10"
                                    Ctl(Of ComboBox)(f, "cbPUnit_ex").Text = "ZP"
                                    Ctl(Of TextBox)(f, "txGross_ex").Text = "1250.5"
                                    Ctl(Of ComboBox)(f, "cbGUnit_ex").Text = "KGM"
                                    Ctl(Of ComboBox)(f, "cbPurchase_ex").Text = "SG"
                                    Ctl(Of ComboBox)(f, "cbDestination_ex").Text = "TH"
                                    ' The dialog's save happens before its close; the "Save Data
                                    ' BL Completed" message checked after CheckDialogs comes from
                                    ' this save.
                                    Ctl(Of Button)(f, "btSave").PerformClick()
                                    Ctl(Of Button)(f, "btClose").PerformClick()
                                End Sub)
        ' btFDA shows frmDetailItem, and the steps registered above run in it.
        UI.Run(Sub() frm.btFDA.PerformClick())
        ' Reports any failure from the detail dialog or its nested pickers before the permit step
        ' starts.
        CheckDialogs()
        Assert.Contains("Save Data BL Completed", UI.AllMessages())

        ' The permit is issued by authority 0994000165501, which Arrange puts in tblAuthority.
        Dialog("frmPermitDetail", Sub(f)
                                      Ctl(Of TextBox)(f, "txPermit").Text = "PMT-" & bl
                                      Ctl(Of DateTimePicker)(f, "dtpIssue").Value = New Date(2024, 4, 30)
                                      Ctl(Of ComboBox)(f, "cbIssue").Text = "0994000165501"
                                      Ctl(Of Button)(f, "btSave").PerformClick()
                                      Ctl(Of Button)(f, "btClose").PerformClick()
                                  End Sub)
        ' btSource is clicked next and is expected to show frmPermitDetail. The permit message
        ' checked after CheckDialogs shows the save ran.
        UI.Run(Sub() frm.btSource.PerformClick())
        CheckDialogs()
        Assert.Contains("Update Permit Detail Completed", UI.AllMessages())
        ' Both counters on the form read "1" after the single permit save.
        Assert.Equal("1", UI.RunGet(Function() Ctl(Of TextBox)(frm, "txPD_cnt").Text))
        Assert.Equal("1", UI.RunGet(Function() Ctl(Of TextBox)(frm, "txSD_cnt").Text))
        ' The form is closed, so callers reopen the declaration from mainscreen and get what the
        ' database holds.
        UI.Run(Sub() frm.Close())
        ' Every check above has passed by the time the reference is returned.
        Return ref
    End Function

    ' An MMAN XML file as customs sends it, in the test folder: one DocumentControl of Arrange's agent
    ' and vessel, then the shipments.
    Public Shared Function MmanFile(ByVal name As String, ByVal ref As String, ByVal voyage As String, ByVal berthDate As String, ByVal ParamArray shipments As String()) As String
        ' The DocumentControl holds agent tax 0105599999999 and call sign ZLTIN01; the call sign
        ' is how the import finds the vessel name in Arrange's callsign table.
        Dim lines As New List(Of String) From {
            "<?xml version=""1.0"" encoding=""UTF-8""?>",
            "<CustomsMasterSeaCargoManifest xmlns=""http://ebxml.customs.go.th/XMLSchema/CustomsMasterSeaCargoManifest_1_00"">",
            "<DocumentControl><ReferenceNumber>" & ref & "</ReferenceNumber><ShipAgentInfo><TaxNumber>0105599999999</TaxNumber></ShipAgentInfo>",
            "<VoyageNumber>" & voyage & "</VoyageNumber><Callsign>ZLTIN01</Callsign><BerthDate>" & berthDate & "</BerthDate></DocumentControl>"}
        ' Each shipment string from MmanShipment is added as its own line after DocumentControl.
        lines.AddRange(shipments)
        lines.Add("</CustomsMasterSeaCargoManifest>")
        Dim path = Folder(name)
        ' File.WriteAllText with no encoding writes UTF-8, which matches the XML declaration and
        ' keeps Thai text readable.
        IO.File.WriteAllText(path, String.Join(vbCrLf, lines))
        ' Returns the full path, which the tests type into txPathSource.
        Return path
    End Function

    ' One GoodsShipment of an MMAN XML file, with the parties of Arrange.
    Public Shared Function MmanShipment(ByVal bl As String, ByVal movement As String) As String
        ' Every shipment has the same ports, shed, weight 880.5 KGM, 8 ZP packages and parties;
        ' only the B/L number and movement vary. The description is "SILK ROLLS " plus the B/L
        ' number, so callers can tell shipments apart or change the text with Replace.
        Return "<GoodsShipment><MasterBL>" & bl & "</MasterBL><PortOfLoading>SGQZ2</PortOfLoading><PortOfDischarge>THQZ1</PortOfDischarge>" &
               "<ShedNumberReleasePort>ZL01</ShedNumberReleasePort><TotalGrossWeightInfo><Weight>880.5</Weight><UnitCode>KGM</UnitCode></TotalGrossWeightInfo>" &
               "<TotalPackageInfo><Amount>8</Amount><UnitCode>ZP</UnitCode></TotalPackageInfo>" &
               "<ShipperInfo><Name>ZLT SHIPPER PTE</Name><StreetAndNumber>2 ZLT STREET</StreetAndNumber><CountryCode>SG</CountryCode></ShipperInfo>" &
               "<ConsigneeInfo><Name>ZLT CONSIGNEE CO</Name><StreetAndNumber>1 ZLT ROAD</StreetAndNumber><CountryCode>TH</CountryCode></ConsigneeInfo>" &
               "<ShippingMarks>N/A</ShippingMarks><DescriptionOfGoods>SILK ROLLS " & bl & "</DescriptionOfGoods><CargoMovement>" & movement & "</CargoMovement></GoodsShipment>"
    End Function

    ' mainscreen (View > Main Screen), Transshipment tab: type, reference, Search, double-click.
    Public Shared Function OpenFromMainscreen(ByVal docType As String, ByVal ref As String) As Form
        ' Opens mainscreen, searches the Transshipment tab for the reference, double-clicks the
        ' first result, and returns the form this opens.
        Dim ms = App.OpenFromMenu(Of mainscreen)(App.Main.MainScreenToolStripMenuItem)
        Return UI.RunGet(Function()
                             ' The Transshipment tab.
                             Dim page = ms.btTran.Parent
                             ' Walks up from btTran until it reaches the TabPage holding it, so
                             ' the tab is found without knowing its name or index.
                             While Not TypeOf page Is TabPage
                                 page = page.Parent
                             End While
                             ' The tab must be selected before searching, as on screen.
                             CType(page.Parent, TabControl).SelectedTab = CType(page, TabPage)
                             ms.cbTypeT.Text = docType
                             ' The indicator filter is cleared so the search is narrowed by type
                             ' and reference only.
                             Ctl(Of ComboBox)(ms, "cbIndicator").Text = ""
                             ms.txRef.Text = ref
                             ms.btTran.PerformClick()
                             ' The first result is taken; the reference is expected to match a
                             ' single declaration.
                             ms.lsSelectT.Items(0).Selected = True
                             Raise(ms.lsSelectT, "DoubleClick")
                             ' The opened form is found among the main window's visible MDI
                             ' children; the function returns Nothing when none matches.
                             For Each f In App.Main.MdiChildren
                                 If f.Visible AndAlso (TypeOf f Is frmTSHIP OrElse TypeOf f Is frmTranContainer) Then Return f
                             Next
                             Return Nothing
                         End Function)
    End Function

    ' The ebxml file Gen_XmlFileList wrote into Profile.pathXMLFile (blank: sPathXML).
    Public Shared Function ReadXml(ByVal docType As String, ByVal ref As String) As String
        ' The XML folder comes from the profile table. If it is blank, modGParam.sPathXML is used
        ' instead.
        Dim dir = App.Query("Select pathXMLFile from profile").Rows(0)(0).ToString
        If dir = "" Then dir = modGParam.sPathXML
        ' A stored "*.xml" pattern is stripped so only the folder remains, and backslashes become
        ' forward slashes.
        dir = dir.Replace("*.xml", "").Replace("\", "/")
        ' The file name pattern is ebxml_, document type, reference, any middle part, then
        ' "_0000_M_TCD.XML".
        Dim files = IO.Directory.GetFiles(dir, "ebxml_" & docType & "_" & ref & "_*_0000_M_TCD.XML")
        ' Exactly one file must match. A leftover from an earlier export of the same reference
        ' would fail this.
        Assert.Single(files)
        Dim text = IO.File.ReadAllText(files(0))
        ' The file is deleted after reading, so the folder holds no match for the next export.
        IO.File.Delete(files(0))
        Return text
    End Function

    ''' <summary>
    ''' Closes the first visible open form whose type name is the given one, and reports whether it
    ''' found one. Hidden instances are ignored.
    ''' </summary>
    Public Shared Function CloseOpenForm(ByVal name As String) As Boolean
        Return UI.RunGet(Function()
                             For Each f As Form In Application.OpenForms
                                 If f.GetType().Name = name AndAlso f.Visible Then
                                     f.Close()
                                     Return True
                                 End If
                             Next
                             Return False
                         End Function)
    End Function

    ' Data Entry > Cancel Transhipment: doc type, Select Document (frmSelectdata), Export (saves
    ' first). Checks the flat file and returns the cancel reference.
    Public Shared Function Cancel(ByVal docType As String, ByVal ref As String, ByVal decNo As String) As String
        ' frmCancelTranship is opened from the main menu. frmSelectdata is registered first,
        ' because btSelect shows it.
        Dim fc = App.OpenFromMenu(Of frmCancelTranship)(App.Main.CancelTranshipmentToolStripMenuItem)
        Dialog("frmSelectdata", Sub(f)
                                    ' The reference is typed into the selector and listed, and the
                                    ' first row is taken for the document.
                                    Ctl(Of ComboBox)(f, "cbRefno").Text = ref
                                    Ctl(Of Button)(f, "btList").PerformClick()
                                    Ctl(Of ListView)(f, "lsSelectT").Items(0).Selected = True
                                    Ctl(Of Button)(f, "btOk").PerformClick()
                                End Sub)
        UI.ClearMessages()
        UI.Run(Sub()
                   ' The document type is set first; without it btSelect refuses, as
                   ' DetailItemAndCancelRulesRefuseBeforeSaving checks.
                   fc.cbDoctype.Text = docType
                   fc.btSelect.PerformClick()
               End Sub)
        CheckDialogs()
        ' The chosen document's reference and declaration number must have been copied onto the
        ' cancel form.
        Assert.Equal(ref, UI.RunGet(Function() fc.txRefNoDoc.Text))
        Assert.Equal(decNo, UI.RunGet(Function() fc.txRCNNo.Text))
        ' Export saves first ("Update Success") and then writes the flat file ("Export File
        ' Complete").
        UI.Run(Sub() fc.btExport.PerformClick())
        Assert.Contains("Update Success", UI.AllMessages())
        Assert.Contains("Export File Complete", UI.AllMessages())
        Dim cancelRef = UI.RunGet(Function() fc.txRefNo.Text)
        ' Only the first line of the profile's cancel file is checked.
        Dim line = IO.File.ReadAllLines(Folder("CANCELTS95.TXT"))(0)
        ' The record has a fixed width of 201 characters.
        Assert.Equal(201, line.Length)
        ' Fixed-width layout: 13-character cancel reference, 10-character document code ("TSHP"
        ' for TSHIP, "TGDS" otherwise), 17-character applicant tax, branch "000000", 17-character
        ' declaration number. The declaration number ends at character 63: 13 + 10 + 17 + 6 + 17.
        Assert.StartsWith(cancelRef.PadRight(13) & If(docType = "TSHIP", "TSHP", "TGDS").PadRight(10) & ApplicantTax.PadRight(17) & "000000" & decNo.PadRight(17), line)
        UI.Run(Sub() fc.Close())
        ' The returned cancel reference is the key callers use to find the cancel_edi row.
        Return cancelRef
    End Function
End Class
