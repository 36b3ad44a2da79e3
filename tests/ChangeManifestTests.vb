Imports System.IO
Imports System.Reflection
Imports ZenneLin

' Job 14, part 3: Change Manifest (frmSHBE, an amendment in rmman_edi, rmman_edi_det and rmman_rea_det), opened
' as its menu item's handler opens it (the item is hidden in the designer). Select Document with its pickers
' (frmChgSAOPER, frmChgMMAN, frmChgCLIS, frmChgVSED), lines and reasons saved, edited and deleted, the flat file
' (RMMAN) and its XML, and frmImportXML's data and response import with its Save. Masters and source documents
' are arranged with App.Exec; the XML samples are in tests/data (p8c_*.xml).
Public Class ChangeManifestTests

    <Fact>
    Public Sub SaoperDocumentBecomesAnAmendment()
        Dim f = P8C.Open()
        Dim sRef = P8C.SelectDocument(f, "SAOPER", "P8CSA00000001")
        Dim h = App.Query("Select * from rmman_edi Where reference_no = '" & sRef & "'")
        Assert.Equal({"SAOPER", "P8CRCN0000001", "ZLP8C", "P8C VESSEL", "P8CV001", "THBKK", "23", "1", "P8CSA00000001", "N"},
                     P8C.Cols(h.Rows(0), "doctype", "received_ctrn_no", "callsign", "vessel", "voyage", "pod_pol", "processing_indicator", "mod_of_transport", "refer_referenceno", "status"))
        Dim d = App.Query("Select * from rmman_edi_det Where reference_no = '" & sRef & "'")
        Assert.Equal(1, d.Rows.Count)
        Assert.Equal({"1", "SAOPER", "0105558000022", "000000", "3", "N"}, P8C.Cols(d.Rows(0), "seq_no", "doctype", "operator_tax_no", "operator_branch", "NOHBL", "label_status"))
        ' The form reloads the amendment the picker made.
        Assert.Equal({"P8CV001", "P8C VESSEL", "IMPORT"}, UI.RunGet(Function() New String() {f.txVoy.Text, f.txVessel.Text, f.cbProcess.Text}))
        Assert.Equal({"1", "New", "", "0105558000022", "000000", "3"}, UI.RunGet(Function() P8C.Cells(f.lsDetail, 0, 1, 6)))
        P8C.Close(f)
    End Sub

    ' Clear empties the picker's lists (its button had no handler); List again and Import add a line per bill.
    <Fact>
    Public Sub MmanDocumentGivesALinePerBill()
        Dim f = P8C.Open()
        Dim nAfterClear As Integer = -1
        Dim sRef = P8C.SelectDocument(f, "MMAN", "P8CMM00000001",
                                      Sub(dlg As frmChgMMAN)
                                          dlg.btList.PerformClick()
                                          P8C.ClickRow(dlg.lsSelect, 0)
                                          dlg.btClear.PerformClick()
                                          nAfterClear = dlg.lsSelect.Items.Count + dlg.lsUpdate.Items.Count + dlg.cbRefno.Text.Length
                                          dlg.cbRefno.Text = "P8CMM00000001"
                                      End Sub)
        Assert.Equal(0, nAfterClear)
        Dim h = App.Query("Select * from rmman_edi Where reference_no = '" & sRef & "'")
        Assert.Equal({"MMAN", "P8CRCN0000003", "P8CV003", "0105558000011", "THBKK", "P8CMM00000001"}, P8C.Cols(h.Rows(0), "doctype", "received_ctrn_no", "voyage", "shipagent_tax_no", "pod_pol", "refer_referenceno"))
        Dim d = App.Query("Select * from rmman_edi_det Where reference_no = '" & sRef & "'")
        Assert.Equal({"P8CBL0001", "0105558000022", "000000"}, P8C.Cols(d.Rows(0), "bl_no", "operator_tax_no", "operator_branch"))
        Assert.Equal("P8CBL0001", UI.RunGet(Function() f.lsDetail.Items(0).SubItems(7).Text))
        P8C.Close(f)
    End Sub

    ' List again after a manifest was clicked and its operator ticked (the list's selection is gone, the
    ' tick stays): the search lists the manifest again and Import makes the amendment from the ticked
    ' operator's manifest.
    <Fact>
    Public Sub SaoperImportAfterListingAgain()
        Dim f = P8C.Open()
        Dim nListed As Integer = -1
        UI.OnDialog("frmChgSAOPER", Sub(dlg) P8C.Posted(dlg, Sub()
                                                                 Dim d = CType(dlg, frmChgSAOPER)
                                                                 d.cbRefno.Text = "P8CSA00000001"
                                                                 d.btList.PerformClick()
                                                                 P8C.ClickRow(d.lsSelect, 0)
                                                                 d.btSelect.PerformClick()
                                                                 d.btList.PerformClick()
                                                                 nListed = d.lsSelect.Items.Count
                                                                 d.Button1.PerformClick()
                                                             End Sub))
        P8C.RunStep(Sub()
                        P8C.PickDoctype(f, "SAOPER")
                        f.btSelect.PerformClick()
                    End Sub)
        Assert.Equal(1, nListed)
        Dim sRef = UI.RunGet(Function() f.txRefNo.Text)
        Assert.NotEqual("", sRef)
        Dim h = App.Query("Select * from rmman_edi Where reference_no = '" & sRef & "'")
        Assert.Equal({"SAOPER", "P8CRCN0000001", "P8CSA00000001"}, P8C.Cols(h.Rows(0), "doctype", "received_ctrn_no", "refer_referenceno"))
        Assert.Equal(1, App.Query("Select * from rmman_edi_det Where reference_no = '" & sRef & "'").Rows.Count)
        P8C.Close(f)
    End Sub

    ' A call sign typed that is not in the callsign table: List lists nothing instead of failing.
    <Fact>
    Public Sub MmanListWithAnUnknownCallsign()
        Dim f = P8C.Open()
        Dim nListed As Integer = -1
        UI.OnDialog("frmChgMMAN", Sub(dlg) P8C.Posted(dlg, Sub()
                                                               Dim d = CType(dlg, frmChgMMAN)
                                                               TypeAndLeave(d.cbCallsign, "P8CNONE")
                                                               d.btList.PerformClick()
                                                               nListed = d.lsSelect.Items.Count
                                                               d.Button2.PerformClick()
                                                           End Sub))
        P8C.RunStep(Sub()
                        P8C.PickDoctype(f, "MMAN")
                        f.btSelect.PerformClick()
                    End Sub)
        Assert.Equal(0, nListed)
        P8C.Close(f)
    End Sub

    <Fact>
    Public Sub ClisDocumentGivesALinePerContainer()
        Dim f = P8C.Open()
        Dim sRef = P8C.SelectDocument(f, "CLIS", "P8CCL00000001")
        Dim h = App.Query("Select * from rmman_edi Where reference_no = '" & sRef & "'")
        Assert.Equal({"CLIS", "P8CRCN0000004", "P8CV004", "THBKK"}, P8C.Cols(h.Rows(0), "doctype", "received_ctrn_no", "voyage", "pod_pol"))
        Dim d = App.Query("Select * from rmman_edi_det Where reference_no = '" & sRef & "'")
        Assert.Equal(1, d.Rows.Count)
        Assert.Equal({"P8CU3000001", "0105558000022"}, P8C.Cols(d.Rows(0), "container_no", "operator_tax_no"))
        P8C.Close(f)
    End Sub

    ' A vessel schedule gives the header and one empty line; its Import refuses to run without a chosen
    ' reference, and Import XML Data refuses the VSED type.
    <Fact>
    Public Sub VsedDocumentGivesOneLine()
        Dim f = P8C.Open()
        Dim nHead = App.Query("Select * from rmman_edi").Rows.Count
        UI.ClearMessages()
        UI.OnDialog("frmChgVSED", Sub(dlg) P8C.Posted(dlg, Sub()
                                                               CType(dlg, frmChgVSED).Button1.PerformClick()
                                                               CType(dlg, frmChgVSED).Button2.PerformClick()
                                                           End Sub))
        P8C.RunStep(Sub()
                        P8C.PickDoctype(f, "VSED")
                        f.btSelect.PerformClick()
                    End Sub)
        Assert.Contains("กรุณาเลือก Reference ที่ต้องการทำเอกสาร Change Manifest ก่อน", UI.AllMessages())
        Assert.Equal(nHead, App.Query("Select * from rmman_edi").Rows.Count)

        Dim sRef = P8C.SelectDocument(f, "VSED", "P8CVS00000001")
        Dim h = App.Query("Select * from rmman_edi Where reference_no = '" & sRef & "'")
        Assert.Equal({"VSED", "P8CRCN0000005", "P8CV005", "THBKK", "1"}, P8C.Cols(h.Rows(0), "doctype", "received_ctrn_no", "voyage", "pod_pol", "mod_of_transport"))
        Dim d = App.Query("Select * from rmman_edi_det Where reference_no = '" & sRef & "'")
        Assert.Equal({"1", "VSED", ""}, P8C.Cols(d.Rows(0), "seq_no", "doctype", "operator_tax_no"))

        UI.ClearMessages()
        UI.Run(Sub() f.btImXMLData.PerformClick())
        Assert.Contains("Documnet Type = VSED ไม่สามารถ Import XML ได้", UI.AllMessages())
        P8C.Close(f)
    End Sub

    ' A line's action and reasons are saved, a new line is added with its reason, the amendment is reopened
    ' with Edit, and a reason deleted from the list is gone from the table after Save.
    <Fact>
    Public Sub LinesAndReasonsAreSavedEditedAndDeleted()
        Dim f = P8C.Open()
        Dim sRef = P8C.SelectDocument(f, "SAOPER", "P8CSA00000001")
        UI.ClearMessages()
        UI.Run(Sub()
                   P8C.ClickRow(f.lsDetail, 0)
                   P8C.SetAction(f, "C  |  ขอแก้ไข")
                   P8C.AddReason(f, "01", "R001")
                   P8C.AddReason(f, "02", "R002")
                   f.btSave.PerformClick()
                   f.btNew.PerformClick()
                   P8C.SetAction(f, "A  |  ขอเพิ่ม")
                   f.cbOperator.Text = "0105558000033"
                   f.txOptBranch.Text = "000001"
                   f.txNoHBL.Text = "2"
                   P8C.AddReason(f, "03", "R003")
                   f.btSave.PerformClick()
               End Sub)
        Assert.Equal("Save Detail Completed | Save Detail Completed", UI.AllMessages())
        Dim d = App.Query("Select * from rmman_edi_det Where reference_no = '" & sRef & "' Order By seq_no")
        Assert.Equal({"1", "C", "0105558000022"}, P8C.Cols(d.Rows(0), "seq_no", "action", "operator_tax_no"))
        Assert.Equal({"2", "A", "0105558000033", "000001", "2"}, P8C.Cols(d.Rows(1), "seq_no", "action", "operator_tax_no", "operator_branch", "NOHBL"))
        Dim r = App.Query("Select * from rmman_rea_det Where reference_no = '" & sRef & "' Order By Item_no, seq_no")
        Assert.Equal(3, r.Rows.Count)
        Assert.Equal({"1", "1", "0105558000022", "SAOPER", "01", "R001"}, P8C.Cols(r.Rows(0), "Item_no", "seq_no", "keyDdata", "doctype", "reatype", "reacode"))
        Assert.Equal({"2", "1", "0105558000033", "03", "R003"}, P8C.Cols(r.Rows(2), "Item_no", "seq_no", "keyDdata", "reatype", "reacode"))

        ' Edit lists the change manifests (filtered by the processing indicator the import menus set).
        modGParam.sProcessing = "23"
        UI.OnDialog("frmSelectdata", Sub(dlg) P8C.Posted(dlg, Sub()
                                                                  Dim s = CType(dlg, frmSelectdata)
                                                                  s.cbRefno.Text = sRef
                                                                  s.btList.PerformClick()
                                                                  P8C.ClickRow(s.lsSelect, 0)
                                                                  s.btOk.PerformClick()
                                                              End Sub))
        P8C.RunStep(Sub()
                        f.btNewRef.PerformClick()
                        f.btEdit.PerformClick()
                    End Sub)
        Assert.Equal({sRef, "2"}, UI.RunGet(Function() New String() {f.txRefNo.Text, f.lsDetail.Items.Count.ToString}))
        Dim lsSubDet = UI.Field(Of ListView)(f, "lsSubDet")
        UI.ClearMessages()
        UI.Run(Sub()
                   P8C.ClickRow(f.lsDetail, P8C.RowOf(f.lsDetail, "1"))
                   P8C.ClickRow(lsSubDet, 0)
                   UI.Field(Of Button)(f, "btnDelSub").PerformClick()
                   f.btSave.PerformClick()
               End Sub)
        Assert.Equal("Save Detail Completed", UI.AllMessages())
        r = App.Query("Select * from rmman_rea_det Where reference_no = '" & sRef & "' and Item_no = 1")
        Assert.Equal(1, r.Rows.Count)
        Assert.Equal({"1", "02", "R002"}, P8C.Cols(r.Rows(0), "seq_no", "reatype", "reacode"))

        ' A reason picked and changed keeps its doc type and key in the list (issue 45, find 32).
        UI.Run(Sub()
                   P8C.ClickRow(lsSubDet, 0)
                   P8C.AddReason(f, "02", "R009")
                   Assert.Equal({"SAOPER", "0105558000022", "02", "R009"}, P8C.Cells(lsSubDet, 0, 3, 6))
               End Sub)
        P8C.Close(f)
    End Sub

    ' Save with no amendment on the form makes one: the header with a new reference, its first line and the
    ' line's reasons.
    <Fact>
    Public Sub SaveOnAnEmptyFormMakesTheHeaderAndFirstLine()
        Dim f = P8C.Open()
        UI.ClearMessages()
        UI.Run(Sub()
                   P8C.PickDoctype(f, "SAOPER")
                   P8C.SetAction(f, "D  |  ขอยกเลิกข้อมูล")
                   f.cbOperator.Text = "0105558000033"
                   f.txOptBranch.Text = "000001"
                   P8C.AddReason(f, "04", "R004")
                   f.btSave.PerformClick()
               End Sub)
        Assert.Equal("Update Success | Save Detail Completed", UI.AllMessages())
        Dim sRef = UI.RunGet(Function() f.txRefNo.Text)
        Dim h = App.Query("Select * from rmman_edi Where reference_no = '" & sRef & "'")
        Assert.Equal({"SAOPER", "N"}, P8C.Cols(h.Rows(0), "doctype", "status"))
        Dim d = App.Query("Select * from rmman_edi_det Where reference_no = '" & sRef & "'")
        Assert.Equal({"1", "D", "0105558000033", "000001"}, P8C.Cols(d.Rows(0), "seq_no", "action", "operator_tax_no", "operator_branch"))
        Dim r = App.Query("Select * from rmman_rea_det Where reference_no = '" & sRef & "'")
        Assert.Equal({"1", "1", "0105558000033", "04", "R004"}, P8C.Cols(r.Rows(0), "Item_no", "seq_no", "keyDdata", "reatype", "reacode"))
        Assert.Equal(1, UI.RunGet(Function() f.lsDetail.Items.Count))
        P8C.Close(f)
    End Sub

    ' Export writes the checked lines and their reasons as the RMMAN flat file (header 187, line 82, reason 13);
    ' Export XML Data and Export XML Res (joined to the same method) turn it into the RMMAN XML and remove it.
    <Fact>
    Public Sub ExportWritesTheFlatFileAndXml()
        Dim sDir = P8C.NewDir()
        Dim sFlat = Path.Combine(sDir, "RMMAN95.TXT"), sXmlDir = Path.Combine(sDir, "xml")
        P8C.WithProfile("0105558000011", "P8CUSER", sFlat, sXmlDir,
            Sub()
                Dim sRef As String = Nothing
                Dim f = P8C.ExportSaoperChange(sRef)
                Assert.Contains("Export File To : " & sFlat & " Already", UI.AllMessages())
                Dim aLine = File.ReadAllLines(sFlat, P8C.Thai)
                Assert.Equal({187, 82, 13}, aLine.Select(Function(s) s.Length).ToArray())
                Assert.Equal(sRef.PadRight(13) & "0105558000011    000000SAOPER    1THBKKP8CRCN0000001    " & "P8C VESSEL".PadRight(35) & "P8CV001".PadRight(17) & "20250201" _
                             & "0105558000011    000000" & "P8CUSER".PadRight(35), aLine(0))
                Assert.Equal("C0105558000022    000000" & "3    " & Space(17) & Space(35) & "Y", aLine(1))
                Assert.Equal("01R001      Y", aLine(2))

                UI.ClearMessages()
                UI.Run(Sub() f.btExXMLData.PerformClick())
                Assert.Contains("Export XML File To : " & sXmlDir, UI.AllMessages())
                Assert.False(File.Exists(sFlat))
                Dim aXml = Directory.GetFiles(sXmlDir, "ebxml_RMMAN_" & sRef & "_*")
                Assert.Single(aXml)
                Dim sXml = File.ReadAllText(aXml(0))
                For Each sPart In {"<DocumentType>SAOPER</DocumentType>", "<ModeOfTransport>1</ModeOfTransport>", "<Action>C</Action>", "<NumberOfHouse>3</NumberOfHouse>", "<Code>R001</Code>"}
                    Assert.Contains(sPart, sXml)
                Next

                File.Delete(aXml(0))
                UI.ClearMessages()
                UI.Run(Sub() f.btExResData.PerformClick())
                Assert.Contains("Export XML File To : " & sXmlDir, UI.AllMessages())
                Assert.Single(Directory.GetFiles(sXmlDir, "ebxml_RMMAN_" & sRef & "_*"))
                P8C.Close(f)
            End Sub)
    End Sub

    ' Import XML Data reads a SAOPER XML into the grids; its Save adds the operators not yet on the amendment
    ' and Change Manifest reloads them.
    <Fact>
    Public Sub ImportXmlDataAddsTheOperators()
        Dim f = P8C.Open()
        Dim sRef = P8C.SelectDocument(f, "SAOPER", "P8CSA00000001")
        Dim r = P8C.ImportInDialog(f, f.btImXMLData, P8C.Work("p8c_saoper.xml"), True)
        Assert.Equal({"SAOPER", "2", sRef}, {r.sDoctype, r.nDetail.ToString, r.sSaved})
        Assert.Contains("Data Save To Reference No. : " & sRef, UI.AllMessages())
        Dim d = App.Query("Select * from rmman_edi_det Where reference_no = '" & sRef & "' Order By seq_no")
        Assert.Equal(2, d.Rows.Count)
        Assert.Equal({"2", "SAOPER", "0105558000033", "000001", "5", "N"}, P8C.Cols(d.Rows(1), "seq_no", "doctype", "operator_tax_no", "operator_branch", "NOHBL", "label_status"))
        Assert.Equal(2, UI.RunGet(Function() f.lsDetail.Items.Count))
        P8C.Close(f)
    End Sub

    ' The MMAN and CLIS XML layouts: a line per new bill, a line per new container.
    <Fact>
    Public Sub ImportXmlDataAddsBillsAndContainers()
        Dim f = P8C.Open()
        Dim sRef = P8C.SelectDocument(f, "MMAN", "P8CMM00000001")
        Dim r = P8C.ImportInDialog(f, f.btImXMLData, P8C.Work("p8c_mman.xml"), True)
        Assert.Equal({"1", "2", sRef}, {r.nDetail.ToString, r.nSub.ToString, r.sSaved})
        Dim d = App.Query("Select * from rmman_edi_det Where reference_no = '" & sRef & "' Order By seq_no")
        Assert.Equal({"2", "P8CBL0002", "0105558000022"}, P8C.Cols(d.Rows(1), "seq_no", "bl_no", "operator_tax_no"))
        P8C.Close(f)

        f = P8C.Open()
        sRef = P8C.SelectDocument(f, "CLIS", "P8CCL00000001")
        r = P8C.ImportInDialog(f, f.btImXMLData, P8C.Work("p8c_clis.xml"), True)
        Assert.Equal({"1", sRef}, {r.nDetail.ToString, r.sSaved})
        d = App.Query("Select * from rmman_edi_det Where reference_no = '" & sRef & "' Order By seq_no")
        Assert.Equal({"2", "P8CU3000002", "0105558000022", "000000"}, P8C.Cols(d.Rows(1), "seq_no", "container_no", "operator_tax_no", "operator_branch"))
        Assert.Equal(2, UI.RunGet(Function() f.lsDetail.Items.Count))
        P8C.Close(f)
    End Sub

    ' A SAOPER response in the flat layout, a header and one operator line, each ended by lineEnd.
    Private Shared Function SaoperFlat(ByVal lineEnd As String) As String
        Dim sFile = Path.Combine(P8C.NewDir(), "p8c_saoper.txt")
        File.WriteAllText(sFile, "P8CFLAT000001" & "P8CRCN0000006".PadRight(17) & "0105558000011".PadRight(17) & "000000" & "0105558000011".PadRight(17) & "000000" _
                          & "ZLP8C".PadRight(35) & "P8CV006".PadRight(17) & "20250212" & "THBKK" & "P8CUSER".PadRight(35) & lineEnd _
                          & "0105558000033".PadRight(17) & "000001" & "00007" & "000002" & "00000800" & "000" & "KGM" & "00000010" & "PK" & "Y" & lineEnd, P8C.Thai)
        Return sFile
    End Function

    ' Import XML Res reads the flat layout; with no amendment on the form yet, Save makes a new one whose
    ' header comes from the header grid.
    <Fact>
    Public Sub ImportResponseMakesANewAmendment()
        Dim f = P8C.Open()
        Dim sFile = SaoperFlat(vbCrLf)
        UI.Run(Sub() P8C.PickDoctype(f, "SAOPER"))
        Dim r = P8C.ImportInDialog(f, f.btImResData, sFile, True)
        Assert.Equal({"SAOPER", "1", "Y"}, {r.sDoctype, r.nDetail.ToString, r.sLastEntry})
        Dim sRef = r.sSaved
        Assert.Equal(sRef, UI.RunGet(Function() f.txRefNo.Text))
        Dim h = App.Query("Select * from rmman_edi Where reference_no = '" & sRef & "'")
        Assert.Equal({"SAOPER", "P8CRCN0000006", "0105558000011", "0105558000011", "ZLP8C", "P8C VESSEL", "P8CV006", "THBKK", "1"},
                     P8C.Cols(h.Rows(0), "doctype", "received_ctrn_no", "company_tax_no", "shipagent_tax_no", "callsign", "vessel", "voyage", "pod_pol", "mod_of_transport"))
        Assert.Equal(New DateTime(2025, 2, 12), CDate(h.Rows(0)("arrival_date")))
        Dim d = App.Query("Select * from rmman_edi_det Where reference_no = '" & sRef & "'")
        Assert.Equal({"1", "0105558000033", "000001", "7"}, P8C.Cols(d.Rows(0), "seq_no", "operator_tax_no", "operator_branch", "NOHBL"))
        P8C.Close(f)
    End Sub

    ' Import XML Res of the flat layout's header alone (no operator line yet): once it is read, the connection
    ' of its port lookup is closed (issue 45).
    <Fact>
    Public Sub ImportResponseOfAHeaderAloneLeavesNoConnectionOpen()
        Dim f = P8C.Open()
        Dim sFile = SaoperFlat(vbCrLf)
        File.WriteAllText(sFile, File.ReadAllLines(sFile, P8C.Thai)(0) & vbCrLf, P8C.Thai)
        UI.Run(Sub() P8C.PickDoctype(f, "SAOPER"))
        Dim nHead = -1, state = ConnectionState.Open
        UI.OnDialog("frmImportXML", Sub(dlg) P8C.Posted(dlg, Sub()
                                                                 Dim x = CType(dlg, frmImportXML)
                                                                 x.txPathSource.Text = sFile
                                                                 x.btImport.PerformClick()
                                                                 nHead = CType(x.dghead.DataSource, DataTable).Rows.Count
                                                                 state = modGParam.SqlConn.State
                                                                 x.btClose.PerformClick()
                                                             End Sub))
        P8C.RunStep(Sub() f.btImResData.PerformClick())
        Assert.Equal(1, nHead)
        Assert.Equal(ConnectionState.Closed, state)
        P8C.Close(f)
    End Sub

    ' Import XML Res of a file with LF-only line breaks reads its lines as with CR LF (issue 37).
    <Fact>
    Public Sub ImportResponseReadsLfOnlyLineBreaks()
        Dim f = P8C.Open()
        Dim sFile = SaoperFlat(vbLf)
        UI.Run(Sub() P8C.PickDoctype(f, "SAOPER"))
        Dim r = P8C.ImportInDialog(f, f.btImResData, sFile, False)
        Assert.Equal({"SAOPER", "1", "Y"}, {r.sDoctype, r.nDetail.ToString, r.sLastEntry})
        P8C.Close(f)
    End Sub

    ' Import XML Res of a CLIS container line with no operator tax ID keeps the line with a blank operator (the
    ' header's operator fills it in the grid) and adds no ship agent.
    <Fact>
    Public Sub ImportResponseKeepsAContainerWithoutOperator()
        Dim f = P8C.Open()
        Dim sFile = Path.Combine(P8C.NewDir(), "p8c_clis.txt")
        File.WriteAllText(sFile, "P8CFLAT000002" & "P8CRCN0000007".PadRight(17) & "23" & "0105558000011".PadRight(17) & "000000" & "ZLP8C".PadRight(35) & "P8CV007".PadRight(17) & Space(35) & vbCrLf _
                          & "P8CU3000009".PadRight(17) & Space(23) & "SGSINTHBKKSGSINTHBKK2801" & Space(69) & "22G1F " & Space(5) & "S" & Space(98) _
                          & "0000012000500000KGM" & Space(512) & "Y" & vbCrLf, P8C.Thai)
        Dim nAgent = App.Query("Select * from shipagent").Rows.Count
        UI.Run(Sub() P8C.PickDoctype(f, "CLIS"))
        Dim r = P8C.ImportInDialog(f, f.btImResData, sFile, False)
        Assert.Equal({"CLIS", "1"}, {r.sDoctype, r.nDetail.ToString})
        Assert.Equal({"P8CU3000009", "", "12,000.500"}, P8C.Cols(r.tDetail.Rows(0), "col1", "col2", "col29"))
        Assert.Equal(nAgent, App.Query("Select * from shipagent").Rows.Count)
        P8C.Close(f)
    End Sub

    ' Import XML Res of an MMAN bill in the 3514-character layout whose amounts are blank: they stay blank, and
    ' the unit is the one after the quantity.
    <Fact>
    Public Sub ImportResponseReadsABillWithBlankAmounts()
        Dim f = P8C.Open()
        Dim sFile = Path.Combine(P8C.NewDir(), "p8c_mman.txt")
        File.WriteAllText(sFile, "P8CFLAT000003" & "P8CRCN0000008".PadRight(17) & "0105558000011".PadRight(17) & "000000" & "0105558000022".PadRight(17) & "000000" _
                          & "ZLP8C".PadRight(35) & "P8CV008".PadRight(17) & "20250213" & Space(35) & vbCrLf _
                          & "P8CFLAT000003" & "P8CBL0009".PadRight(35) & "SGSINTHBKKTHBKK2801" & Space(2248) & Space(14) & "00000010PK " & Space(14) _
                          & Space(1159) & "N" & vbCrLf, P8C.Thai)
        UI.Run(Sub() P8C.PickDoctype(f, "MMAN"))
        Dim r = P8C.ImportInDialog(f, f.btImResData, sFile, False)
        Assert.Equal({"MMAN", "1"}, {r.sDoctype, r.nDetail.ToString})
        Assert.Equal({"P8CBL0009", "", "", "", "", "00000010", "PK", "", ""}, P8C.Cols(r.tDetail.Rows(0), "col1", "col2", "col3", "col4", "col5", "col6", "col7", "col55", "col56"))
        P8C.Close(f)
    End Sub

    ' Import XML Data of a CLIS container whose over-height element is empty: the value is left blank.
    <Fact>
    Public Sub ImportXmlDataLeavesAnEmptyOverDimensionBlank()
        Dim f = P8C.Open()
        P8C.SelectDocument(f, "CLIS", "P8CCL00000001")
        Dim sFile = P8C.Work("p8c_clis.xml")
        File.WriteAllText(sFile, File.ReadAllText(sFile).Replace("<Status>F</Status>", "<Status>F</Status><Overheight></Overheight>"))
        Dim r = P8C.ImportInDialog(f, f.btImXMLData, sFile, False)
        Assert.Equal("1", r.nDetail.ToString)
        Assert.Equal({"P8CU3000002", "", ""}, P8C.Cols(r.tDetail.Rows(0), "col1", "col17", "col20"))
        P8C.Close(f)
    End Sub

    ' Import XML Data of a document written on one line after its declaration line (with a byte order mark).
    <Fact>
    Public Sub ImportXmlDataReadsADocumentOnOneLine()
        Dim f = P8C.Open()
        Dim sRef = P8C.SelectDocument(f, "SAOPER", "P8CSA00000001")
        Dim sFile = P8C.Work("p8c_saoper.xml")
        Dim aLine = File.ReadAllLines(sFile)
        File.WriteAllText(sFile, aLine(0) & vbCrLf & String.Join("", aLine.Skip(1).Select(Function(s) Trim(s))) & vbCrLf, Text.Encoding.UTF8)
        Dim r = P8C.ImportInDialog(f, f.btImXMLData, sFile, True)
        Assert.Equal({"SAOPER", "2", sRef}, {r.sDoctype, r.nDetail.ToString, r.sSaved})
        Assert.Equal(2, App.Query("Select * from rmman_edi_det Where reference_no = '" & sRef & "'").Rows.Count)
        P8C.Close(f)
    End Sub

    ' What Change Manifest refuses: Select Document with no type, an import before the header is saved, the
    ' exports with no reference or no checked line; frmImportXML refuses a file that is not XML or of another
    ' layout, and its Save with nothing imported stores nothing.
    <Fact>
    Public Sub MissingTypeHeaderOrLinesAndWrongFilesAreRefused()
        Dim f = P8C.Open()
        UI.ClearMessages()
        UI.Run(Sub()
                   f.btSelect.PerformClick()
                   P8C.PickDoctype(f, "SAOPER")
                   f.btImXMLData.PerformClick()
                   f.btExXMLData.PerformClick()
               End Sub)
        Assert.Equal("เลือก Doc Type ก่อนทำการ Change Manifest | กรุณาบันทึกส่วนของ Header ก่อน Import | กรุณาเลือก Reference ก่อนทำการ Export XML File ", UI.AllMessages())

        Dim sRef = P8C.SelectDocument(f, "SAOPER", "P8CSA00000001")
        UI.ClearMessages()
        UI.Run(Sub() f.btExport.PerformClick())
        Assert.Equal("กรุณาเลือก Detail ในการ Export ข้อมูลด้วย", UI.AllMessages())

        Dim sText = Path.Combine(P8C.NewDir(), "p8c.txt")
        File.WriteAllText(sText, "not xml" & vbCrLf)
        Dim r = P8C.ImportInDialog(f, f.btImXMLData, sText, True)
        Assert.Contains("Import File Not XML File !!!", UI.AllMessages())
        Assert.Contains("No Data Import For Save", UI.AllMessages())
        r = P8C.ImportInDialog(f, f.btImXMLData, P8C.Work("p8c_clis.xml"), True)
        Assert.Contains("Import File Not Match in XML Layout !!!", UI.AllMessages())
        Assert.Contains("No Data Import For Save", UI.AllMessages())
        Assert.Equal(1, App.Query("Select * from rmman_edi_det Where reference_no = '" & sRef & "'").Rows.Count)
        P8C.Close(f)
    End Sub

    ' Export needs the company tax number and the XML user id, which the amendment takes from the profile.
    <Fact>
    Public Sub ExportRefusesAMissingCompanyOrUser()
        Dim sFlat = Path.Combine(P8C.NewDir(), "RMMAN95.TXT")
        For Each aCase In {({"", "P8CUSER", " Company Tax No ไม่บันทึกค่า กรุณาแก้ไข"}), ({"0105558000011", "", " XML User ID ไม่บันทึกค่า กรุณาแก้ไข"})}
            P8C.WithProfile(aCase(0), aCase(1), sFlat, "",
                Sub()
                    Dim f = P8C.Open()
                    P8C.SelectDocument(f, "SAOPER", "P8CSA00000001")
                    UI.ClearMessages()
                    UI.Run(Sub()
                               f.btSAll.PerformClick()
                               f.btExport.PerformClick()
                           End Sub)
                    Assert.Equal(aCase(2), UI.AllMessages())
                    Assert.False(File.Exists(sFlat))
                    P8C.Close(f)
                End Sub)
        Next
    End Sub

End Class

' Steps and data of the Change Manifest tests.
Friend Module P8C
    Public ReadOnly Thai As Text.Encoding = Text.Encoding.GetEncoding(874)
    Private arranged As Boolean = False
    Private n As Integer = 0

    ' Masters (callsign ZLP8C, ship agent P8CAGENT, container operators P8COPR and P8COPR2, ports) and one source
    ' document of each kind the pickers list: SAOPER P8CSA00000001, MMAN P8CMM00000001, CLIS P8CCL00000001 and
    ' VSED P8CVS00000001.
    Public Sub Arrange()
        If arranged Then Return
        App.Start()
        If App.Query("Select * from callsign Where callsign = 'ZLP8C'").Rows.Count = 0 Then
            App.Exec("Insert Into callsign(callsign, vessel, shipagent_code, type_transport, nationality) values ('ZLP8C', 'P8C VESSEL', 'P8CAGENT', '11', 'TH')")
            App.Exec("Insert Into shipagent(shipagent_code, shipagent_name, tax_id, company_tax_id, shipagent_branch) values ('P8CAGENT', 'P8C AGENT CO', '0105558000011', '0105558000011', '000000')")
            App.Exec("Insert Into shipagent(shipagent_code, shipagent_name, tax_id, company_tax_id, shipagent_branch) values ('P8COPR', 'P8C OPERATOR CO', '0105558000022', '0105558000022', '000000')")
            App.Exec("Insert Into shipagent(shipagent_code, shipagent_name, tax_id, company_tax_id, shipagent_branch) values ('P8COPR2', 'P8C OPERATOR TWO', '0105558000033', '0105558000033', '000001')")
            For Each sPort In {"THBKK", "SGSIN"}
                If App.Query("Select * from port Where port_code = '" & sPort & "'").Rows.Count = 0 Then
                    App.Exec("Insert Into port(port_code, country_code, port_name) values ('" & sPort & "', '" & Left(sPort, 2) & "', '" & sPort & "')")
                End If
            Next
            App.Exec("Insert Into mman_edi(seq_no, reference_no, received_ctrn_no, processing_indicator, voyage, callsign, arrival_date, port_of_discharge, shipagent_code, shipagent_tax_id, shipagent_branch, company_tax_no) " _
                     & "values (9801, 'P8CSA00000001', 'P8CRCN0000001', '23', 'P8CV001', 'ZLP8C', '2025-02-01 08:00:00', 'THBKK', 'P8CAGENT', '0105558000011', '000000', '0105558000011')")
            App.Exec("Insert Into mman_bl_edi(seq_no, reference_no, priority_no, container_opt_tax_id, container_opt_branch, no_hbl, no_container, total_pkg, gwt, label_status) " _
                     & "values (1, 'P8CSA00000001', 1, '0105558000022', '000000', 3, 4, 20, 1500.5, 'A')")
            App.Exec("Insert Into hman_edi(seq_no, reference_no, received_ctrn_no, processing_indicator, voyage, callsign, arrival_date, port_of_discharge, company_tax_no, company_branch, container_opt_tax_id, container_opt_branch, shipagent_code) " _
                     & "values (9801, 'P8CMM00000001', 'P8CRCN0000003', '23', 'P8CV003', 'ZLP8C', '2025-02-03 08:00:00', 'THBKK', '0105558000011', '000000', '0105558000022', '000000', 'P8CAGENT')")
            App.Exec("Insert Into hman_bl_edi(seq_no, reference_no, bl_no, callsign, voyage, pol, port_of_discharge, cnee_detail, cnee_country) " _
                     & "values (1, 'P8CMM00000001', 'P8CBL0001', 'ZLP8C', 'P8CV003', 'SGSIN', 'THBKK', 'P8C CONSIGNEE', 'TH')")
            App.Exec("Insert Into hman_cont_det(reference_no, bl_no, container_no, item_no, seq_no) values ('P8CMM00000001', 'P8CBL0001', 'P8CU1000001', 1, 1)")
            App.Exec("Insert Into baplie_edi(seq_no, reference_no, received_ctrn_no, processing_indicator, voyage, callsign, arrival_date, port_of_discharge, shipagent_tax_id, shipagent_branch) " _
                     & "values (9801, 'P8CCL00000001', 'P8CRCN0000004', '23', 'P8CV004', 'ZLP8C', '2025-02-04 08:00:00', 'THBKK', '0105558000011', '000000')")
            App.Exec("Insert Into baplie_bl_edi(seq_no, reference_no, bl_no, container_no, pol, pod, shed_number, final_port, container_sizetype, container_opt_tax_id, conrtainer_opt_branch) " _
                     & "values (1, 'P8CCL00000001', '1', 'P8CU3000001', 'SGSIN', 'THBKK', '2801', 'THBKK', '22G1', '0105558000022', '000000')")
            App.Exec("Insert Into cusrep_edi(reference_no, received_ctrn_no, processing_indicator, transport_mode, callsign, vessel, voyage, arrival_date, shipagent_tax_id, shipagent_branch, port_of_discharge) " _
                     & "values ('P8CVS00000001', 'P8CRCN0000005', '23', '1', 'ZLP8C', 'P8C VESSEL', 'P8CV005', '2025-02-05 08:00:00', '0105558000011', '000000', 'THBKK')")
            App.Exec("Insert Into cusrep_det_edi(seq_no, reference_no, voyage, arrival_date, port_of_discharge) values (1, 'P8CVS00000001', 'P8CV005', '2025-02-05 08:00:00', 'THBKK')")
        End If
        arranged = True
    End Sub

    ' Opens Change Manifest as MainMenu's handler of its (hidden) menu item does, and returns the MDI child.
    Public Function Open() As frmSHBE
        Arrange()
        Return UI.RunGet(Function()
                             GetType(MainMenu).GetMethod("ChangeManifestToolStripMenuItem_Click", BindingFlags.NonPublic Or BindingFlags.Instance) _
                                 .Invoke(App.Main, New Object() {App.Main.ChangeManifestToolStripMenuItem, EventArgs.Empty})
                             Return App.Main.MdiChildren.OfType(Of frmSHBE)().First(Function(c) Not c.IsDisposed)
                         End Function)
    End Function

    Public Sub PickDoctype(ByVal f As frmSHBE, ByVal sDoc As String)
        App.Pick(f.cbDoctype, f.cbDoctype.Items.IndexOf(sDoc))
    End Sub

    ' What a person does: pick the document type, Select Document, and in the picker give the reference, List,
    ' click the document, Select All and Import. Returns the amendment's reference the form then shows.
    Public Function SelectDocument(ByVal f As frmSHBE, ByVal sDoc As String, ByVal sSource As String, Optional ByVal before As Action(Of frmChgMMAN) = Nothing) As String
        UI.OnDialog("frmChg" & sDoc, Sub(dlg) Posted(dlg, Sub()
                                                            UI.Field(Of ComboBox)(dlg, "cbRefno").Text = sSource
                                                            If before IsNot Nothing Then before(CType(dlg, frmChgMMAN))
                                                            UI.Field(Of Button)(dlg, "btList").PerformClick()
                                                            ClickRow(UI.Field(Of ListView)(dlg, "lsSelect"), 0)
                                                            If sDoc <> "VSED" Then UI.Field(Of Button)(dlg, "btSelect").PerformClick()
                                                            UI.Field(Of Button)(dlg, "Button1").PerformClick()
                                                        End Sub))
        RunStep(Sub()
                    PickDoctype(f, sDoc)
                    f.btSelect.PerformClick()
                End Sub)
        Dim sRef = UI.RunGet(Function() f.txRefNo.Text)
        Assert.True(sRef <> "", "no amendment after Select Document: " & UI.AllMessages())
        Return sRef
    End Function

    Public Class ImportResult
        Public sDoctype As String = "", sSaved As String = "", sLastEntry As String = ""
        Public nDetail As Integer = -1, nSub As Integer = -1
        Public tDetail As DataTable
    End Class

    ' Opens frmImportXML with the button, gives the file, Import, optionally Save, and Close; returns what the
    ' dialog showed.
    Public Function ImportInDialog(ByVal f As frmSHBE, ByVal bt As Button, ByVal sFile As String, ByVal bSave As Boolean) As ImportResult
        Dim r As New ImportResult
        UI.ClearMessages()
        UI.OnDialog("frmImportXML", Sub(dlg) Posted(dlg, Sub()
                                                             Dim x = CType(dlg, frmImportXML)
                                                             r.sDoctype = x.cbDoctype.Text
                                                             x.txPathSource.Text = sFile
                                                             x.btImport.PerformClick()
                                                             Dim t = TryCast(x.dgdetail.DataSource, DataTable)
                                                             r.tDetail = t
                                                             If t IsNot Nothing Then
                                                                 r.nDetail = t.Rows.Count
                                                                 If t.Columns.Count > 8 AndAlso t.Rows.Count > 0 Then r.sLastEntry = t.Rows(0)(8).ToString
                                                             End If
                                                             Dim s = TryCast(x.dgsdetail.DataSource, DataTable)
                                                             If s IsNot Nothing Then r.nSub = s.Rows.Count
                                                             If bSave Then x.btSave.PerformClick()
                                                             r.sSaved = x.lbRefno.Text
                                                             x.btClose.PerformClick()
                                                         End Sub))
        RunStep(Sub() bt.PerformClick())
        Return r
    End Function

    Private failure As Exception

    ' Runs a dialog's steps from the dialog's own message loop, so the message boxes they open are answered:
    ' the harness answers them from its timer, which under Mono does not tick again while a dialog handler
    ' runs. A step that throws closes the dialog; RunStep throws it again.
    Public Sub Posted(ByVal dlg As Form, ByVal steps As Action)
        dlg.BeginInvoke(New MethodInvoker(Sub()
                                              Try
                                                  steps()
                                              Catch ex As Exception
                                                  failure = ex
                                                  If Not dlg.IsDisposed Then dlg.Close()
                                              End Try
                                          End Sub))
    End Sub

    Public Sub RunStep(ByVal stepAction As Action)
        failure = Nothing
        UI.Run(Sub()
                   stepAction()
                   ' The dialogs are the program's default instances, shown modally: dropped here, so
                   ' none is left to be finalized at the end of the run.
                   With Global.ZenneLin.My.MyProject.Forms
                       .frmChgSAOPER = Nothing : .frmChgMMAN = Nothing : .frmChgCLIS = Nothing : .frmChgVSED = Nothing
                       .frmImportXML = Nothing : .frmSelectdata = Nothing
                   End With
               End Sub)
        If failure IsNot Nothing Then Throw New Exception("dialog step failed: " & failure.ToString, failure)
    End Sub

    ' The action as picked from its list, then Leave (which keeps the code before "|").
    Public Sub SetAction(ByVal f As frmSHBE, ByVal sText As String)
        f.cbAction.Text = sText
        GetType(Control).GetMethod("OnLeave", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.cbAction, New Object() {EventArgs.Empty})
    End Sub

    Public Sub AddReason(ByVal f As frmSHBE, ByVal sType As String, ByVal sCode As String)
        f.cbReaType.Text = sType
        f.cbReaCode.Text = sCode
        UI.Field(Of Button)(f, "btnAddSub").PerformClick()
    End Sub

    ' A click on a row of a list, as the mouse selects it.
    Public Sub ClickRow(ByVal lv As ListView, ByVal i As Integer)
        For Each it As ListViewItem In lv.Items
            it.Selected = False
        Next
        lv.Items(i).Selected = True
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(lv, New Object() {EventArgs.Empty})
    End Sub

    Public Function RowOf(ByVal lv As ListView, ByVal sSeq As String) As Integer
        For Each it As ListViewItem In lv.Items
            If it.SubItems(1).Text = sSeq Then Return it.Index
        Next
        Return -1
    End Function

    Public Function Cells(ByVal lv As ListView, ByVal iRow As Integer, ByVal iFrom As Integer, ByVal iTo As Integer) As String()
        Dim a As New List(Of String)
        For i = iFrom To iTo
            a.Add(lv.Items(iRow).SubItems(i).Text)
        Next
        Return a.ToArray()
    End Function

    Public Function Cols(ByVal r As DataRow, ByVal ParamArray aName() As String) As String()
        Return aName.Select(Function(s) Trim(r(s).ToString)).ToArray()
    End Function

    Public Function NewDir() As String
        n += 1
        Dim sDir = Path.Combine(UI.AppDir, "p8cwork", n.ToString)
        ' Each run starts its folders empty (a fresh database numbers its references again from 1).
        If Directory.Exists(sDir) Then Directory.Delete(sDir, True)
        Directory.CreateDirectory(sDir)
        Return sDir
    End Function

    ' A sample file of tests/data copied into a folder of its own, as the import rewrites it.
    Public Function Work(ByVal sName As String) As String
        Dim sFile = Path.Combine(NewDir(), sName)
        File.Copy(Path.GetFullPath(Path.Combine(UI.AppDir, "..", "..", "..", "data", sName)), sFile, True)
        Return sFile
    End Function

    ' Runs a step with the profile's company tax number, XML user id, RMMAN flat file and XML folder set as
    ' given (as Profile Config sets them), then puts them back.
    Public Sub WithProfile(ByVal sTax As String, ByVal sUser As String, ByVal sFlat As String, ByVal sXmlDir As String, ByVal stepAction As Action)
        Dim old = App.Query("Select company_tax_no, xml_user_id, rmman_xml_file, pathXMLFile from profile").Rows(0)
        Dim Q = Function(o As Object) If(IsDBNull(o), "null", "'" & Replace(o.ToString, "'", "''") & "'")
        App.Exec("Update profile Set company_tax_no = " & Q(sTax) & ", xml_user_id = " & Q(sUser) & ", rmman_xml_file = " & Q(sFlat) & ", pathXMLFile = " & Q(sXmlDir))
        Try
            stepAction()
        Finally
            App.Exec("Update profile Set company_tax_no = " & Q(old(0)) & ", xml_user_id = " & Q(old(1)) & ", rmman_xml_file = " & Q(old(2)) & ", pathXMLFile = " & Q(old(3)))
        End Try
    End Sub

    ' Opens the SAOPER document, marks its first line as a change with one reason, saves it and exports all.
    Public Function ExportSaoperChange(ByRef sRef As String) As frmSHBE
        Dim f = Open()
        sRef = SelectDocument(f, "SAOPER", "P8CSA00000001")
        UI.ClearMessages()
        UI.Run(Sub()
                   ClickRow(f.lsDetail, 0)
                   SetAction(f, "C  |  ขอแก้ไข")
                   AddReason(f, "01", "R001")
                   f.btSave.PerformClick()
                   f.btSAll.PerformClick()
                   f.btExport.PerformClick()
               End Sub)
        Return f
    End Function

    Public Sub Close(ByVal f As Form)
        UI.Run(Sub() f.Close())
    End Sub
End Module
