Imports ZenneLin

' Job 14 (part): Cancel Manifest (frmCancel) of an accepted document, its flat file, reopening.
Public Class CancelTests
    ''' <summary>
    ''' The agent's tax number goes into mman_edi as shipagent_tax_id and, in SaveAndExportRules,
    ''' into the cusrep_edi row, so both documents belong to the same agent.
    ''' </summary>
    Private Const AGENT_TAX As String = "0105500000505"
    Private Const OPER1 As String = "0105500000606"
    Private Const OPER2 As String = "0105500000707"
    ''' <summary>
    ''' One fixed arrival time, written as "yyyy-MM-dd HH:mm:ss" in every insert, so the header and
    ''' its lines carry the same date.
    ''' </summary>
    Private ReadOnly arrival As New Date(2031, 6, 9, 11, 0, 0)

    ' A ship agent operator report that customs accepted (the answer is routed by Send & Receive),
    ' with two operator lines.
    Private Function Arrange(ByVal refNo As String, ByVal cs As String, ByVal rcv As String) As String
        ' App.Start returns at once when the main form already exists, so any test can arrange
        ' first.
        App.Start()
        ' A new document: no reference handed on by an earlier job (Import File hands its saved one to the
        ' document form opened next).
        modGParam.sReferenceNo = ""
        Dim company = ProfileCompany()
        ShipAgent("ZLCNAG", "ZL CANCEL AGENT", AGENT_TAX, "000005")
        Callsign(cs, "ZL CANCEL STAR", "ZLCNAG")
        ' Earlier rows for this reference are removed before the inserts, so a rerun starts again
        ' from exactly two lines and no earlier cancellation.
        App.Exec("Delete From cancel_edi Where reference_m = '" & refNo & "'")
        App.Exec("Delete From mman_bl_edi Where reference_no = '" & refNo & "'")
        App.Exec("Delete From mman_edi Where reference_no = '" & refNo & "'")
        ' rcv may be empty. SaveAndExportRules passes "" to get a document with no received
        ' control number. Assert.True stops the test here if an insert fails.
        Assert.True(App.Exec("Insert Into mman_edi (seq_no, reference_no, received_ctrn_no, processing_indicator, voyage, callsign, arrival_date, port_of_discharge, " &
                             "shipagent_code, shipagent_tax_id, shipagent_branch, company_tax_no, edi_user_id, berth_no) Values (990001,'" & refNo & "','" & rcv & "','23','K401N','" & cs & "','" &
                             arrival.ToString("yyyy-MM-dd HH:mm:ss") & "','THZKA','ZLCNAG','" & AGENT_TAX & "','000005','" & company & "','ZLXMLUSER','B01')"))
        For Each l In {Tuple.Create(1, OPER1), Tuple.Create(2, OPER2)}
            Assert.True(App.Exec("Insert Into mman_bl_edi (seq_no, reference_no, voyage, callsign, arrival_date, container_opt_tax_id, container_opt_branch, label_status, gwt, total_pkg, no_hbl, no_container) Values (" &
                                 l.Item1 & ",'" & refNo & "','K401N','" & cs & "','" & arrival.ToString("yyyy-MM-dd HH:mm:ss") & "','" & l.Item2 & "','00000" & l.Item1 & "','A',10,1,1,1)"))
        Next
        Return company
    End Function

    Private Function Open() As frmCancel
        ' Returns the frmCancel child the menu item shows, or Nothing if none is open.
        Return App.OpenFromMenu(Of frmCancel)(App.Main.CancelManifestToolStripMenuItem1)
    End Function

    Private Sub SelectDocument(ByVal f As frmCancel, ByVal docType As String, ByVal refNo As String)
        ' Registered before btSelect is clicked. Pick raises SelectionChangeCommitted as a mouse
        ' choice does, and Leave is raised by hand because setting the index in code moves no
        ' focus.
        OnSelectData(refNo)
        App.Pick(f.cbDoctype, f.cbDoctype.Items.IndexOf(docType))
        Raise(f.cbDoctype, "Leave")
        f.btSelect.PerformClick()
    End Sub

    <Fact>
    Public Sub OperatorLineCancelledSavedExportedReopened()
        Dim company = Arrange("ZLCNSA0000001", "ZLCN01", "ZLRCV0000401")
        Dim f = Open()
        UI.ClearMessages()
        UI.Run(Sub()
                   SelectDocument(f, "SAOPER", "ZLCNSA0000001")
                   Assert.Equal("ZLRCV0000401", f.txRCNNo.Text)
                   Assert.Equal(company, f.txComTaxNo.Text)
                   Assert.Equal(2, f.lsCancel.Items.Count)
                   ' Only the second line is checked, so the saved cancel row must carry OPER2 and
                   ' not OPER1.
                   f.lsCancel.Items(1).Checked = True
                   f.btSave.PerformClick()
               End Sub)
        Assert.Contains("Update Success", UI.AllMessages())
        Dim refNo = UI.RunGet(Function() f.txRefNo.Text)
        ' The new reference is AAAA, the SA of the document type, and seven digits.
        Assert.Matches("^AAAASA\d{7}$", refNo)
        Dim t = App.Query("Select * From cancel_edi Where reference_no = '" & refNo & "'")
        Assert.Equal(1, t.Rows.Count)
        Assert.Equal("SAOPER", t.Rows(0)("document_type").ToString())
        Assert.Equal("ZLCNSA0000001", t.Rows(0)("reference_m").ToString())
        Assert.Equal(OPER2, t.Rows(0)("container_opt_tax_id").ToString())
        Assert.Equal("N", t.Rows(0)("status_send").ToString())

        ' Export: one 201-character record per cancelled line in the profile's cancel file.
        Dim flat = FlatFile("cancel_xml_file")
        UI.ClearMessages()
        UI.Run(Sub() f.btExport.PerformClick())
        Assert.Contains("Export File Complete", UI.AllMessages())
        Dim lines = ReadFlat(flat)
        Assert.Equal(1, lines.Length)
        Assert.Equal(201, lines(0).Length)
        ' Each record is fixed-width, and Mid(line, start, length) reads one field. For example,
        ' Mid(line, 24, 17) takes characters 24 to 40, the company tax number padded with spaces.
        ' The other fields are 1-13 reference, 14-23 type, 47-63 control number and 92-108
        ' operator.
        Assert.Equal(refNo, Trim(Mid(lines(0), 1, 13)))
        Assert.Equal("SAOPER", Trim(Mid(lines(0), 14, 10)))
        Assert.Equal(company, Trim(Mid(lines(0), 24, 17)))
        Assert.Equal("ZLRCV0000401", Trim(Mid(lines(0), 47, 17)))
        Assert.Equal(OPER2, Trim(Mid(lines(0), 92, 17)))
        ' Still one row after the export, so exporting adds no cancel_edi row.
        Assert.Equal("1", Scalar("Select count(*) From cancel_edi Where reference_no = '" & refNo & "'"))

        ' Clear Status empties the form for the next cancellation.
        UI.Run(Sub()
                   f.btClear.PerformClick()
                   Assert.Equal("", f.txRefNo.Text)
                   Assert.Equal("", f.txRCNNo.Text)
                   Assert.Equal(0, f.lsCancel.Items.Count)
                   f.Close()
               End Sub)

        ' Reopened from mainscreen's cancel list by double-click.
        Dim m = App.OpenFromMenu(Of mainscreen)(App.Main.MainScreenToolStripMenuItem)
        UI.Run(Sub()
                   ' The cancel list sits on TabPage6 with CANCEL picked. SelectRow matches refNo
                   ' in column 2 before the double-click.
                   m.TabControl2.SelectedTab = m.TabPage6
                   m.cbDoctype_im.SelectedItem = "CANCEL"
                   m.btn_list_im.PerformClick()
                   SelectRow(m.lsCancelIm, 2, refNo)
                   Raise(m.lsCancelIm, "DoubleClick")
               End Sub)
        ' The frmCancel that the double-click opened, not the one closed above.
        Dim g = Child(Of frmCancel)()
        Assert.NotNull(g)
        UI.Run(Sub()
                   Assert.Equal(refNo, g.txRefNo.Text)
                   Assert.Equal("SAOPER", g.cbDoctype.Text)
                   Assert.Equal(OPER2, g.lsCancel.Items(0).SubItems(4).Text)
                   ' The status text of the reopened cancellation, which has not been sent.
                   Assert.Equal("Cancel No Accept", g.txStatus.Text)
                   g.Close()
               End Sub)
        ' frmCancel_Load keeps the reference mainscreen set (the next Cancel Manifest opened from the
        ' menu shows it again); cleared here so later tests start from an empty form.
        modGParam.sReferenceNo = ""
    End Sub

    ' Search finds a line that only the first line of the list matches.
    <Fact>
    Public Sub SearchFindsTheFirstLine()
        ' Each test uses its own reference and callsign, so the tests do not disturb each other's
        ' rows.
        Arrange("ZLCNSA0000003", "ZLCN03", "ZLRCV0000403")
        Dim f = Open()
        UI.ClearMessages()
        UI.Run(Sub()
                   SelectDocument(f, "SAOPER", "ZLCNSA0000003")
                   Assert.Equal(OPER1, f.lsCancel.Items(0).SubItems(4).Text)
                   f.txBlSearch.Text = OPER1
                   f.btSearch.PerformClick()
                   ' Only the matching first line is selected. The second line, with OPER2, stays
                   ' unselected.
                   Assert.True(f.lsCancel.Items(0).Selected)
                   Assert.False(f.lsCancel.Items(1).Selected)
                   f.Close()
               End Sub)
        Assert.DoesNotContain("ไม่พบข้อมูลที่ค้นหา", UI.AllMessages())
    End Sub

    <Fact>
    Public Sub SaveAndExportRules()
        ' An empty received control number, so the export check below is reached.
        Arrange("ZLCNSA0000002", "ZLCN02", "")
        Dim f = Open()
        ' No document type: refused before the picker opens.
        UI.ClearMessages()
        ' No document type is picked yet, so Select is refused.
        UI.Run(Sub() f.btSelect.PerformClick())
        Assert.Contains("เลือก Doc Type ก่อนทำการ Cancel", UI.AllMessages())

        ' No line checked: nothing is written.
        UI.ClearMessages()
        UI.Run(Sub()
                   SelectDocument(f, "SAOPER", "ZLCNSA0000002")
                   f.btSave.PerformClick()
               End Sub)
        ' Nothing is checked: Save reports failure and cancel_edi gets no row for this document.
        Assert.Contains("Update Unsuccess", UI.AllMessages())
        Assert.Equal("0", Scalar("Select count(*) From cancel_edi Where reference_m = 'ZLCNSA0000002'"))

        ' A document without a received control number cannot be exported.
        UI.ClearMessages()
        UI.Run(Sub()
                   ' Select All checks the lines, so the export stops at the received control
                   ' number check and not at the checked-lines rule.
                   f.btSAll.PerformClick()
                   f.btExport.PerformClick()
               End Sub)
        Assert.Contains(" Receive Control No. ไม่บันทึกค่า", UI.AllMessages())

        ' A vessel schedule (VSED) is cancelled whole: cancel-all is forced and one row is written.
        App.Exec("Delete From cusrep_det_edi Where reference_no = 'ZLCNVS0000001'")
        App.Exec("Delete From cusrep_edi Where reference_no = 'ZLCNVS0000001'")
        App.Exec("Insert Into cusrep_edi (reference_no, received_ctrn_no, processing_indicator, callsign, shipagent_tax_id, shipagent_branch, arrival_date) Values ('ZLCNVS0000001','ZLRCV0000402','23','ZLCN02','" & AGENT_TAX & "','000005','" & arrival.ToString("yyyy-MM-dd HH:mm:ss") & "')")
        App.Exec("Insert Into cusrep_det_edi (seq_no, reference_no, voyage, arrival_date, port_of_discharge, ad_no, flag_accept) Values (1,'ZLCNVS0000001','K402N','" & arrival.ToString("yyyy-MM-dd HH:mm:ss") & "','THZKA','B02','A')")
        UI.ClearMessages()
        UI.Run(Sub()
                   f.btClear.PerformClick()
                   SelectDocument(f, "VSED", "ZLCNVS0000001")
                   ' For a VSED document the form checks rbAll and disables rbSome, so there is no
                   ' way to cancel part of it.
                   Assert.True(f.rbAll.Checked)
                   Assert.False(f.rbSome.Enabled)
                   f.btSave.PerformClick()
               End Sub)
        Assert.Contains("Update Success", UI.AllMessages())
        Dim vs = App.Query("Select * From cancel_edi Where reference_m = 'ZLCNVS0000001'")
        Assert.Equal(1, vs.Rows.Count)
        Assert.Equal("VSED", vs.Rows(0)("document_type").ToString())
        Assert.Matches("^AAAAVS\d{7}$", vs.Rows(0)("reference_no").ToString())
        ' The voyage comes from the detail row (K402N), since the cusrep_edi insert writes none.
        Assert.Equal("K402N", vs.Rows(0)("voyage").ToString())

        ' "F3" beside the port opens the port picker.
        Port("THZKA", "ZL CANCEL PORT")
        ' The port is set up and the pick queued before Button7 ("F3") is clicked. UI.Field then
        ' reads the chosen code from txPOD by name.
        OnPickPort("THZKA")
        UI.Run(Sub()
                   f.Button7.PerformClick()
                   Assert.Equal("THZKA", UI.Field(Of TextBox)(f, "txPOD").Text)
                   f.Close()
               End Sub)
    End Sub
End Class
