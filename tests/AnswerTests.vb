Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports NPOI.HSSF.UserModel
Imports Xunit
Imports ZenneLin

' Issue 18 (jobs 2, 15, 16, 18, 19): the gateway's answers as the program reads them. A TSHIP with its
' import and export legs is sent through Send & Receive and accepted, and Transition Control's Import
' TSHIP takes its declaration number; the receive time of the answers shows on mainscreen's three tabs;
' the TSHIP report's Excel export is a workbook.
Public Class AnswerTests

    <Fact>
    Public Sub TshipWithBothLegsIsAcceptedAndImportedByTransitionControl()
        Tship.Arrange()
        Dim ref = SendTship("ZLTAN1")
        ' The accept gives the declaration number (TS and the reference's running number).
        Dim decNo = "TS" & Right(ref, 9)
        Assert.Equal(decNo, App.Query("Select tship_dec_no from tship_edi Where ReferenceNo = '" & ref & "'").Rows(0)(0).ToString)
        Assert.Equal("A", App.Query("Select label_status from tship_bl_edi Where ReferenceNo = '" & ref & "'").Rows(0)(0).ToString)

        ' Data Entry > Transition Control Message, Import TSHIP: the accepted declaration listed, picked,
        ' Select All, Import.
        Dim frm = App.OpenFromMenu(Of frmTranContainer)(App.Main.TransToolStripMenuItem)
        Dim listed As Integer = 0
        Tship.Dialog("frmImportTSHIP", Sub(f)
                                           Dim imp = CType(f, frmImportTSHIP)
                                           imp.cbRefno.Text = ref
                                           imp.btList.PerformClick()
                                           imp.lsSelect.Items(0).Selected = True
                                           Raise(imp.lsSelect, "Click")
                                           listed = imp.lsTransit.Items.Count
                                           imp.btSel.PerformClick()
                                           imp.btImTransit.PerformClick()
                                       End Sub)
        UI.Run(Sub() Tship.Ctl(Of Button)(frm, "btImport").PerformClick())
        Tship.CheckDialogs()
        Assert.Equal(1, listed)
        Dim tgdsRef = UI.RunGet(Function() frm.txRefno.Text)
        Assert.Equal(decNo, UI.RunGet(Function() frm.lsDetail.Items(0).SubItems(1).Text))
        Assert.Equal("ZLTAN1-IN|ZLTAN1-OUT", App.Query("Select bl_no, bl_no_ex from tgds_imp_edi Where ReferenceNo = '" & tgdsRef & "'").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString & "|" & r(1).ToString).Single())
        UI.Run(Sub() frm.Close())
    End Sub

    <Fact>
    Public Sub ReceiveTimeShowsOnAllThreeMainscreenTabs()
        Dim t0 = Now.AddSeconds(-1)
        Dim refIm = SendSchedule("23")
        Dim refEx = SendSchedule("22")
        Tship.Arrange()
        Dim refTs = SendTship("ZLTAN2")
        Dim t1 = Now

        Dim ms = App.OpenFromMenu(Of mainscreen)(App.Main.MainScreenToolStripMenuItem)
        Dim shown = UI.RunGet(Function()
                                  Dim a As New List(Of String)
                                  ' Manifest-Import tab: CUSREP, the arrival day, List, click the schedule.
                                  ms.cbDoctype_im.Text = "CUSREP"
                                  ms.txt_sdate_im.Value = New Date(2025, 1, 15) : ms.txt_edate_im.Value = New Date(2025, 1, 15)
                                  ms.txCallsign_im.Text = "ZLP10A"
                                  ms.btn_list_im.PerformClick()
                                  ms.lst_header_im.Items.Cast(Of ListViewItem).Single(Function(i) i.SubItems(2).Text = refIm).Selected = True
                                  Raise(ms.lst_header_im, "Click")
                                  a.Add(ms.lst_detail_im.Items(0).SubItems(5).Text)

                                  ' Manifest-Export tab, the same way.
                                  ms.TabControl2.SelectedTab = ms.TabPage7
                                  ms.cbDoctype.SelectedIndex = ms.cbDoctype.Items.IndexOf("CUSREP")
                                  ms.txt_sdate.Value = New Date(2025, 1, 15) : ms.txt_edate.Value = New Date(2025, 1, 15)
                                  ms.txCallsign.Text = "ZLP10A"
                                  ms.btn_list.PerformClick()
                                  ms.lst_header.Items.Cast(Of ListViewItem).Single(Function(i) i.SubItems(2).Text = refEx).Selected = True
                                  Raise(ms.lst_header, "Click")
                                  a.Add(ms.lst_detail.Items(0).SubItems(5).Text)

                                  ' Transshipment tab: TSHIP, the reference, Search, click.
                                  Dim page = ms.btTran.Parent
                                  While Not TypeOf page Is TabPage
                                      page = page.Parent
                                  End While
                                  CType(page.Parent, TabControl).SelectedTab = CType(page, TabPage)
                                  ms.cbTypeT.Text = "TSHIP"
                                  Tship.Ctl(Of ComboBox)(ms, "cbIndicator").Text = ""
                                  ms.txRef.Text = refTs
                                  ms.btTran.PerformClick()
                                  ms.lsSelectT.Items(0).Selected = True
                                  Raise(ms.lsSelectT, "Click")
                                  a.Add(ms.lsResponseT.Items(0).SubItems(5).Text)
                                  Return a
                              End Function)
        UI.Run(Sub() ms.Close())
        ' Each Recv. Date is the time the answer came back.
        For Each s In shown
            Dim d As DateTime
            Assert.True(DateTime.TryParseExact(s, "dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture, DateTimeStyles.None, d), "Recv. Date '" & s & "'")
            Assert.InRange(d, t0.AddTicks(-(t0.Ticks Mod TimeSpan.TicksPerSecond)), t1)
        Next
    End Sub

    <Fact>
    Public Sub TshipReportExcelIsAWorkbook()
        Tship.Arrange()
        Dim ref = Tship.EnterTship("ZLTAN3")
        ' Reopened, Print opens the report: Preview, then Excel.
        Dim frm = CType(Tship.OpenFromMainscreen("TSHIP", ref), frmTSHIP)
        UI.Run(Sub() frm.btPrint.PerformClick())
        Dim rpt = UI.RunGet(Function() Application.OpenForms.OfType(Of Frm_TSHIPReport)().First(Function(f) f.Visible))
        Directory.CreateDirectory(modGParam.sPathXLS)
        Dim xls = modGParam.sPathXLS & ref & "_Transshipment_Manifest.xls"
        UI.ClearMessages()
        UI.Run(Sub()
                   rpt.btPreview.PerformClick()
                   rpt.btExcel.PerformClick()
               End Sub)
        Assert.Contains("Export Excel Completed In Path : " & xls, UI.AllMessages())
        UI.Run(Sub()
                   rpt.Close()
                   frm.Close()
               End Sub)

        ' Read back as an Excel workbook: the report's rows are its cells.
        Dim cells As New List(Of String)
        Using fs As New FileStream(xls, FileMode.Open, FileAccess.Read)
            Dim wb As New HSSFWorkbook(fs)
            Dim sh = wb.GetSheetAt(0)
            For r = 0 To sh.LastRowNum
                Dim row = sh.GetRow(r)
                If row Is Nothing Then Continue For
                For c = 0 To row.LastCellNum - 1
                    If row.GetCell(c) IsNot Nothing Then cells.Add(row.GetCell(c).ToString())
                Next
            Next
        End Using
        Assert.Contains(cells, Function(s) s.Contains("ZLTAN3-OUT"))
        Assert.Contains(cells, Function(s) s.Contains("SILK FABRIC"))
    End Sub

    ' ---- steps ----

    ' A TSHIP entered with its inbound and outbound B/L, reopened and exported (the flat file
    ' TSHIP95.TXT), then ticked in Send & Receive and sent; returns its reference.
    Private Shared Function SendTship(ByVal bl As String) As String
        Dim ref = Tship.EnterTship(bl)
        Dim frm = CType(Tship.OpenFromMainscreen("TSHIP", ref), frmTSHIP)
        UI.ClearMessages()
        UI.Run(Sub() Tship.Ctl(Of Button)(frm, "btExport").PerformClick())
        Assert.Contains("Export File To : " & Tship.Folder("TSHIP95.TXT") & " Already", UI.AllMessages())
        UI.Run(Sub() frm.Close())
        Dim f = OpenSend()
        UI.Run(Sub() f.chkTSHIP.Checked = True)
        Assert.Equal(ref, UI.RunGet(Function() f.lst_header.Items(0).SubItems(1).Text))
        Send(f)
        Return ref
    End Function

    ' A vessel schedule imported from the sample flat file with the processing indicator given (23
    ' import, 22 export), saved, its flat file written and sent; returns its reference.
    Private Shared Function SendSchedule(ByVal sProcessing As String) As String
        Dim fi = P10.OpenImport()
        P10.Import(fi, 0, P10.Work("cusrep_flat.txt"), fi.rbXML)
        P10.SetCell(fi.dghead, "col2", sProcessing)
        Dim sRef = P10.Save(fi)
        P10.Close(fi)
        Assert.Equal(sProcessing, App.Query("Select processing_indicator from cusrep_edi Where reference_no = '" & sRef & "'").Rows(0)(0).ToString)
        Dim sSample = Path.GetFullPath(Path.Combine(UI.AppDir, "..", "..", "..", "data", "cusrep_flat.txt"))
        Dim aLine = File.ReadAllLines(sSample, P10.Thai).Select(Function(s) If(s.StartsWith("P10SAMPLE"), P10.Overlay(P10.Overlay(s, 1, sRef), 15, sProcessing), s))
        P10.WriteLines(Path.Combine(UI.AppDir, "Txt", "CUSREP95.TXT"), aLine)
        Dim f = OpenSend()
        UI.Run(Sub() f.chkVSED.Checked = True)
        Send(f)
        Return sRef
    End Function

    ' Send & Receive from the menu.
    Private Shared Function OpenSend() As SendReceive
        P10.Arrange()
        Return App.OpenFromMenu(Of SendReceive)(App.Main.SendReceiveToolStripMenuItem)
    End Function

    ' Send, then OK in the audit log window, which opens tracking (closed here).
    Private Shared Sub Send(ByVal f As SendReceive)
        UI.ClearMessages()
        UI.Run(Sub() f.btn_send.PerformClick())
        UI.Run(Sub() App.Main.MdiChildren.OfType(Of dw_auditlog)().First().btn_ok.PerformClick())
        Assert.Contains("Send & Receive File Success", UI.AllMessages())
        UI.Run(Sub()
                   For Each t In App.Main.MdiChildren.OfType(Of tracking)().ToArray()
                       t.Close()
                   Next
               End Sub)
    End Sub

End Class
