Imports Xunit
Imports ZenneLin

' Job 2: mainscreen's Manifest-Import and Manifest-Export tabs search, show the responses per
' department on click and open the document form on double-click.
Public Class MainscreenTests
    ' Raises a control's event as the mouse or the focus change does (OnClick, OnDoubleClick, ...).
    ' A response file name whose 7th "_" part, which is also characters 41-54, is the stamp.
    Private Shared Function ResponseFile(ByVal ref As String, ByVal stamp As String) As String
        ' The head is 18 characters plus the reference, so a 13-character reference gives 31 and 9
        ' padding X's follow. A reference longer than 22 characters makes the padding count
        ' negative, and New String then throws.
        Dim head = "RESP_" & ref & "_A_B_C_D_"
        ' The X's go in front so the head is exactly 40 characters and the stamp always starts at
        ' character 41. Split on "_", the parts are the padded RESP prefix, ref, A, B, C, D, stamp
        ' and "1.xml", so the stamp is the seventh part.
        Return head.Insert(0, New String("X"c, 40 - head.Length)) & stamp & "_1.xml"
    End Function

    ''' <summary>
    ''' Writes one response_msg row for a reference with the fixed stamp 20261214103000. The tests
    ''' show that depart picks the detail list: TCD goes to lst_detail_im, BKK to lst_detail_bkk_im,
    ''' MD to lst_detail_md and B2B to lst_detail_ops. The values go into the SQL text as they are.
    ''' </summary>
    Private Shared Sub AddResponse(ByVal ref As String, ByVal docType As String, ByVal depart As String, ByVal desc As String, ByVal status As String)
        App.Exec("Insert Into response_msg (seq_no, file_name, created_date, doc_no, doc_type, port_code, item_no, msg_code, msg_desc, msg_status, reference_no, DepartID) " &
                 "Values ('1', '" & ResponseFile(ref, "20261214103000") & "', getdate(), 'D" & ref & "', '" & docType & "', 'THBKK', 1, 'OK', '" & desc & "', '" & status & "', '" & ref & "', '" & depart & "')")
    End Sub

    ''' <summary>
    ''' Starts the application first, so a test that begins with this helper needs no App.Start of
    ''' its own.
    ''' </summary>
    Private Shared Sub AddVesselAndAgent(ByVal callsign As String, ByVal vessel As String, ByVal code As String, ByVal name As String, ByVal tax As String)
        App.Start()
        ' The vessel row carries the agent code, which links it to the shipagent row inserted
        ' next. That link is how the header list can show the vessel name and the agent name for a
        ' call sign.
        App.Exec("Insert Into callsign (callsign, vessel, shipagent_code) Values ('" & callsign & "', '" & vessel & "', '" & code & "')")
        App.Exec("Insert Into shipagent (shipagent_code, shipagent_name, tax_id) Values ('" & code & "', '" & name & "', '" & tax & "')")
    End Sub

    Private Shared Function OpenMainscreen() As mainscreen
        ' Opens the form through its menu item, so the same handler a user triggers builds it.
        Return App.OpenFromMenu(Of mainscreen)(App.Main.MainScreenToolStripMenuItem)
    End Function

    <Fact>
    Public Sub ImportTabSearchesShowsResponsesAndOpensCusrep()
        ' Both import headers below use this call sign, so the call-sign filter alone should
        ' return exactly these two rows.
        AddVesselAndAgent("P6CSIM", "P6 IMPORT VESSEL", "P6AGIM", "P6 IMPORT AGENT", "0105500000061")
        For Each ref In {"P6IM000000001", "P6IM000000002"}
            ' processing_indicator 23 matters later: double-clicking this header must copy it into
            ' modGParam.sProcessing.
            App.Exec("Insert Into cusrep_edi (reference_no, processing_indicator, callsign, shipagent_tax_id, arrival_date) Values ('" & ref & "', '23', 'P6CSIM', '0105500000061', '2026-12-14 10:00:00')")
            ' Each reference gets one detail row, so the CUSREP detail list shows one line after a
            ' header is clicked.
            App.Exec("Insert Into cusrep_det_edi (reference_no, voyage, arrival_date, ad_date, flag_accept) Values ('" & ref & "', 'V61', '2026-12-14 10:00:00', '2026-12-14 12:00:00', 'C')")
        Next
        AddResponse("P6IM000000001", "VSL", "TCD", "ACCEPTED BY CUSTOMS", "A")
        AddResponse("P6IM000000001", "VSL", "BKK", "REJECTED BY PORT", "R")
        ' A cancel whose reference_m points at the second import reference. It should appear in
        ' the CANCEL list with the status "Cancel Accept".
        App.Exec("Insert Into cancel_edi (reference_no, document_type, reference_m, received_ctrn_no) Values ('P6IC000000001', 'VSED', 'P6IM000000002', 'CTRN61')")

        Dim frm = OpenMainscreen()
        UI.Run(Sub()
                   ' CUSREP is the import tab's default document type, so the first search needs
                   ' no type change.
                   Assert.Equal("CUSREP", frm.cbDoctype_im.Text)
                   ' The search window runs from the day before the arrival to the day after, so
                   ' both headers fall inside it.
                   frm.txt_sdate_im.Value = New Date(2026, 12, 13) : frm.txt_edate_im.Value = New Date(2026, 12, 15)
                   frm.txCallsign_im.Text = "P6CSIM"
                   frm.btn_list_im.PerformClick()
                   Dim rows = frm.lst_header_im.Items
                   Assert.Equal(2, rows.Count)
                   ' Before any sort, the header list shows the second reference first.
                   Assert.Equal("P6IM000000002", rows(0).SubItems(2).Text)
                   Assert.Equal({"P6CSIM", "P6 IMPORT VESSEL", "V61", "P6 IMPORT AGENT"}, {rows(0).SubItems(3).Text, rows(0).SubItems(4).Text, rows(0).SubItems(5).Text, rows(0).SubItems(6).Text})
                   ' Sorting on the reference column puts ...001 first.
                   Raise(frm.lst_header_im, "ColumnClick", New ColumnClickEventArgs(2))
                   ' A click on column 2, the reference column, re-sorts the list so that the
                   ' first reference leads.
                   Assert.Equal("P6IM000000001", frm.lst_header_im.Items(0).SubItems(2).Text)

                   frm.lst_header_im.Items(0).Selected = True
                   Raise(frm.lst_header_im, "Click")
                   ' Clicking a header stores its reference in the shared modGParam.sReferenceNo
                   ' as well as filling the detail lists.
                   Assert.Equal("P6IM000000001", modGParam.sReferenceNo)
                   ' Only the TCD response lands here; the BKK response for the same reference
                   ' goes to its own list.
                   Assert.Equal(1, frm.lst_detail_im.Items.Count)
                   Assert.Equal("ACCEPTED BY CUSTOMS", frm.lst_detail_im.Items(0).SubItems(3).Text)
                   ' The stamp 20261214103000 from the response file name is shown as
                   ' day/month/year with a 24-hour time of 10:30:00.
                   Assert.Equal("14/12/2026 10:30:00", frm.lst_detail_im.Items(0).SubItems(5).Text)
                   Assert.Equal("REJECTED BY PORT", frm.lst_detail_bkk_im.Items(0).SubItems(3).Text)
                   ' No response was added for the LCB list, so it stays empty.
                   Assert.Equal(0, frm.lst_detail_lcb_im.Items.Count)
                   Assert.Equal(1, frm.lsCUSREP_im.Items.Count)

                   ' The cancel list of the same tab.
                   frm.cbDoctype_im.Text = "CANCEL"
                   ' Listing with CANCEL fills and shows lsCancelIm instead of the CUSREP header
                   ' list.
                   frm.btn_list_im.PerformClick()
                   Assert.True(frm.lsCancelIm.Visible)
                   Assert.Equal("Cancel Accept", frm.lsCancelIm.Items.Cast(Of ListViewItem).Single(Function(i) i.SubItems(2).Text = "P6IC000000001").SubItems(1).Text)

                   ' Switching back to CUSREP and listing again refills the headers, so the
                   ' double-click works on fresh rows.
                   frm.cbDoctype_im.Text = "CUSREP"
                   frm.btn_list_im.PerformClick()
                   frm.lst_header_im.Items.Cast(Of ListViewItem).Single(Function(i) i.SubItems(2).Text = "P6IM000000002").Selected = True
                   Raise(frm.lst_header_im, "DoubleClick")
               End Sub)
        ' The document form opens as an MDI child of the main window, so it is looked up there.
        Dim doc = UI.RunGet(Function() App.Main.MdiChildren.OfType(Of frmCusrep).FirstOrDefault())
        Assert.NotNull(doc)
        Assert.Equal("23", modGParam.sProcessing)
        Assert.Equal("P6IM000000002", UI.RunGet(Function() doc.txRefno.Text))
        ' Closing it matters because later lookups take the first open form of the same type.
        UI.Run(Sub() doc.Close())
    End Sub

    <Fact>
    Public Sub ExportTabSearchesShowsResponsesAndOpensSaoper()
        AddVesselAndAgent("P6CSEX", "P6 EXPORT VESSEL", "P6AGEX", "P6 EXPORT AGENT", "0105500000062")
        ' Export headers come from mman_edi. processing_indicator 22 must reach
        ' modGParam.sProcessing after the double-click.
        App.Exec("Insert Into mman_edi (reference_no, processing_indicator, voyage, callsign, arrival_date, shipagent_tax_id) Values ('P6EX000000001', '22', 'E62', 'P6CSEX', '2026-12-14 09:00:00', '0105500000062')")
        ' One BL row for the reference; column 8 of the header is expected to read "1".
        App.Exec("Insert Into mman_bl_edi (reference_no) Values ('P6EX000000001')")
        ' MD and B2B responses only, so the TCD list lst_detail stays empty after the click.
        AddResponse("P6EX000000001", "CTL", "MD", "MARINE DEPT OK", "A")
        AddResponse("P6EX000000001", "CTL", "B2B", "PRIVATE PORT ERROR", "E")

        Dim frm = OpenMainscreen()
        UI.Run(Sub()
                   frm.TabControl2.SelectedTab = frm.TabPage7
                   ' Choosing SAOPER swaps the visible export detail list from lsCUSREP to
                   ' lsSAOPER.
                   frm.cbDoctype.SelectedIndex = frm.cbDoctype.Items.IndexOf("SAOPER")
                   Assert.True(frm.lsSAOPER.Visible)
                   Assert.False(frm.lsCUSREP.Visible)
                   ' Start and end are the same day, and the 09:00 arrival still matches, so the
                   ' end date covers that whole day.
                   frm.txt_sdate.Value = New Date(2026, 12, 14) : frm.txt_edate.Value = New Date(2026, 12, 14)
                   frm.txCallsign.Text = "P6CSEX"
                   frm.btn_list.PerformClick()
                   Assert.Equal(1, frm.lst_header.Items.Count)
                   Dim row = frm.lst_header.Items(0)
                   Assert.Equal({"P6EX000000001", "P6 EXPORT VESSEL", "E62", "P6 EXPORT AGENT", "1"}, {row.SubItems(2).Text, row.SubItems(4).Text, row.SubItems(5).Text, row.SubItems(6).Text, row.SubItems(8).Text})

                   row.Selected = True
                   Raise(frm.lst_header, "Click")
                   Assert.Equal(0, frm.lst_detail.Items.Count)
                   Assert.Equal("MARINE DEPT OK", frm.lst_detail_md.Items(0).SubItems(3).Text)
                   Assert.Equal("14/12/2026 10:30:00", frm.lst_detail_md.Items(0).SubItems(5).Text)
                   Assert.Equal("PRIVATE PORT ERROR", frm.lst_detail_ops.Items(0).SubItems(3).Text)
                   Raise(frm.lst_header, "DoubleClick")
               End Sub)
        Dim doc = UI.RunGet(Function() App.Main.MdiChildren.OfType(Of frmSOAMAN_ex).FirstOrDefault())
        Assert.NotNull(doc)
        Assert.Equal("22", modGParam.sProcessing)
        ' The export double-click opens frmSOAMAN_ex with the clicked reference in its reference
        ' box.
        Assert.Equal("P6EX000000001", UI.RunGet(Function() doc.txRefNo.Text))
        UI.Run(Sub() doc.Close())
    End Sub

    ' Picking a vessel in the import combo shows its name and sets the import call-sign filter; a name
    ' typed over it drops the filter.
    <Fact>
    Public Sub ImportVesselPickSetsItsOwnCallsign()
        AddVesselAndAgent("P6CSVP", "P6 PICKED VESSEL", "P6AGVP", "P6 PICK AGENT", "0105500000063")
        Dim frm = OpenMainscreen()
        UI.Run(Sub()
                   ' The vessel combo is filled when its DropDown event is raised, so the vessel
                   ' is not found before this.
                   Raise(frm.cbVessel_im, "DropDown")
                   Dim idx = frm.cbVessel_im.FindString("P6 PICKED VESSEL")
                   Assert.True(idx >= 0)
                   frm.cbVessel_im.SelectedIndex = idx
                   ' Both Leave and LostFocus are raised, as a real focus change does; the
                   ' call-sign update is tested only after both.
                   Raise(frm.cbVessel_im, "Leave")
                   Raise(frm.cbVessel_im, "LostFocus")
                   Assert.Equal("P6CSVP", frm.txCallsign_im.Text)
                   Assert.Equal("P6 PICKED VESSEL", frm.cbVessel_im.Text)
                   ' Another name typed over it no longer filters by the picked call sign.
                   frm.cbVessel_im.Text = "P6 OTHER VESSEL"
                   Raise(frm.cbVessel_im, "Leave")
                   Raise(frm.cbVessel_im, "LostFocus")
                   ' A name that matches no picked vessel empties the call-sign box, so the next
                   ' search is not filtered by the old call sign.
                   Assert.Equal("", frm.txCallsign_im.Text)
                   frm.Close()
               End Sub)
    End Sub
    ' Manifest-Import tab: the MMAN and CLIS detail lists show each port under its own header (issue 19,
    ' item 9).
    <Fact>
    Public Sub ImportTabDetailListsShowPolAndPodUnderTheirHeaders()
        AddVesselAndAgent("P19CSP", "P19 PORT VESSEL", "P19AGP", "P19 PORT AGENT", "0105500000191")
        ' MMAN headers come from hman_edi and CLIS headers from baplie_edi. Each has one BL or
        ' container row with distinct POL, POD and delivery values, so a swapped column shows up.
        App.Exec("Insert Into hman_edi (reference_no, processing_indicator, voyage, callsign, arrival_date) Values ('P19MM00000001', '23', 'V191', 'P19CSP', '2026-12-20 10:00:00')")
        App.Exec("Insert Into hman_bl_edi (reference_no, bl_no, pol, port_of_discharge, delivery_place) Values ('P19MM00000001', 'P19BL0001', 'CNSHA', 'THBKK', 'THLKR')")
        App.Exec("Insert Into baplie_edi (reference_no, processing_indicator, voyage, callsign, arrival_date) Values ('P19CL00000001', '23', 'V191', 'P19CSP', '2026-12-20 10:00:00')")
        App.Exec("Insert Into baplie_bl_edi (reference_no, container_no, pol, pod, delivery_place) Values ('P19CL00000001', 'P19U0000001', 'CNSHA', 'THBKK', 'THLKR')")
        Dim frm = OpenMainscreen()
        UI.Run(Sub()
                   frm.txt_sdate_im.Value = New Date(2026, 12, 20) : frm.txt_edate_im.Value = New Date(2026, 12, 20)
                   frm.txCallsign_im.Text = "P19CSP"
                   ' The same search, click and check run once for each document type, each with
                   ' its own detail list.
                   For Each pair In {Tuple.Create("MMAN", frm.lsMMAN_im), Tuple.Create("CLIS", frm.lsCLIS_im)}
                       frm.cbDoctype_im.SelectedIndex = frm.cbDoctype_im.Items.IndexOf(pair.Item1)
                       frm.btn_list_im.PerformClick()
                       frm.lst_header_im.Items(0).Selected = True
                       Raise(frm.lst_header_im, "Click")
                       Dim lv = pair.Item2
                       ' Finds the column by its header text, so the check holds wherever that
                       ' column sits in the list.
                       Dim shown = Function(header As String) lv.Items(0).SubItems(lv.Columns.Cast(Of ColumnHeader).Single(Function(c) c.Text = header).Index).Text
                       Assert.Equal({"CNSHA", "THBKK", "THLKR"}, {shown("POL"), shown("POD"), shown("DEL")})
                   Next
                   frm.Close()
               End Sub)
    End Sub

    ' Manifest-Import tab: a CUSREP detail line without an arrival date is listed, with the others'
    ' times on the 24-hour clock; after a sort by description the responses keep their own colours
    ' (issue 39).
    <Fact>
    Public Sub ImportTabDetailListsShowUndatedLinesAndKeepColoursAfterSort()
        ' No vessel helper is used here, so the application is started directly.
        App.Start()
        App.Exec("Insert Into cusrep_edi (reference_no, processing_indicator, callsign, arrival_date) Values ('P39IM00000001', '23', 'P39CSI', '2026-12-21 10:00:00')")
        App.Exec("Insert Into cusrep_det_edi (reference_no, voyage, arrival_date) Values ('P39IM00000001', 'V391', '2026-12-21 15:30:00')")
        ' The second detail row has no arrival date, and it must still be listed, with an empty
        ' date cell.
        App.Exec("Insert Into cusrep_det_edi (reference_no, voyage) Values ('P39IM00000001', 'V392')")
        ' Two responses for one reference. The accepted one has the later stamp and a description
        ' starting "ZZ", the error has the earlier stamp and "AA", so sorting by description puts
        ' the error first.
        For Each r In {New String() {"20261221110000", "P39 ZZ ACCEPTED", "A"}, New String() {"20261221100000", "P39 AA ERROR", "E"}}
            App.Exec("Insert Into response_msg (seq_no, file_name, created_date, doc_no, doc_type, port_code, item_no, msg_code, msg_desc, msg_status, reference_no, DepartID) " &
                     "Values ('1', '" & ResponseFile("P39IM00000001", r(0)) & "', getdate(), 'D39', 'VSL', 'THBKK', 1, 'OK', '" & r(1) & "', '" & r(2) & "', 'P39IM00000001', 'TCD')")
        Next
        Dim frm = OpenMainscreen()
        UI.Run(Sub()
                   frm.txt_sdate_im.Value = New Date(2026, 12, 21) : frm.txt_edate_im.Value = New Date(2026, 12, 21)
                   frm.txCallsign_im.Text = "P39CSI"
                   frm.btn_list_im.PerformClick()
                   frm.lst_header_im.Items(0).Selected = True
                   Raise(frm.lst_header_im, "Click")
                   ' Column 7 shows the dated line as 15:30:00 on the 24-hour clock and the
                   ' undated line as empty.
                   Assert.Equal({"21/12/2026 15:30:00", ""}, frm.lsCUSREP_im.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(7).Text).ToArray())
                   ' Column 3 of the response list holds the description.
                   Raise(frm.lst_detail_im, "ColumnClick", New ColumnClickEventArgs(3))
                   ' The header is clicked again so the responses are reloaded after the sort, and
                   ' the colours are checked on that reload.
                   Raise(frm.lst_header_im, "Click")
                   ' Each row's colour follows its own status: E is yellow and A is lime green,
                   ' whatever the order.
                   Assert.Equal({"E|Yellow", "A|LimeGreen"}, frm.lst_detail_im.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(4).Text & "|" & i.BackColor.Name).ToArray())
                   frm.Close()
               End Sub)
    End Sub

    ' Transshipment tab: a click on a row of the CANCEL list shows its responses (issue 25, item 8).
    <Fact>
    Public Sub TransshipmentCancelClickShowsItsResponses()
        App.Start()
        ' The transshipment BL that the cancel below points at through reference_m.
        App.Exec("Insert Into tship_bl_edi (ReferenceNo, ItemNo, label_status, active_status) Values ('P25TS0000001', 1, 'C', '1')")
        App.Exec("Insert Into cancel_edi (reference_no, document_type, reference_m, received_ctrn_no) Values ('P25TC0000001', 'TSHP', 'P25TS0000001', 'CTRN25')")
        ' The response is filed under the cancel's own reference, not the BL's, so only the cancel
        ' row's click can show it.
        AddResponse("P25TC0000001", "CCL", "TCD", "TSHIP CANCEL ACCEPTED", "A")
        Dim frm = OpenMainscreen()
        UI.Run(Sub()
                   ' The transshipment tab. Its search is by reference number with the CANCEL type
                   ' picked.
                   frm.TabControl2.SelectedTab = frm.TabPage13
                   frm.cbTypeT.Text = "CANCEL"
                   frm.txRef.Text = "P25TC0000001"
                   frm.btTran.PerformClick()
                   frm.lsCancelT.Items(0).Selected = True
                   Raise(frm.lsCancelT, "Click")
                   ' Exactly one response is expected, the one filed under the cancel reference.
                   Assert.Equal({"TSHIP CANCEL ACCEPTED"}, frm.lsResponseT.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(3).Text).ToArray())
                   frm.Close()
               End Sub)
    End Sub
End Class
