Imports System.IO
Imports System.Reflection
Imports Xunit
Imports ZenneLin

' Job 18: Send & Receive (menu "Send & Receive"): ticking a document type writes its XML into the sent folder,
' Send marks the document sent, runs the gateway (Gateway.exe) and receives its answers, which the audit
' log window, Tracking Send & Receive and the error-schema table then show. One round trip per kind of
' answer: accept, reject and the error text file.
Public Class SendReceiveTests

    ' The whole way: a vessel schedule imported and saved, its flat file sent to Customs, the port authority
    ' (THBKK) and the Marine Department, accepted by all three and seen in the audit log and in tracking.
    <Fact>
    Public Sub ImportedScheduleIsSentAcceptedAndTracked()
        Dim fi = P10.OpenImport()
        P10.Import(fi, 0, P10.Work("cusrep_flat.txt"), fi.rbXML)
        Dim sRef = P10.Save(fi)
        P10.Close(fi)
        ' The flat file the schedule form writes for this document.
        WriteFlat("CUSREP95.TXT", "cusrep_flat.txt", sRef, Nothing)

        Dim f = OpenSend()
        UI.Run(Sub() f.chkVSED.Checked = True)
        Assert.True(UI.RunGet(Function() f.cbCustoms.Checked AndAlso f.cbPAT.Checked AndAlso f.cbMD.Checked))
        Assert.Equal(3, Directory.GetFiles(Path.Combine(UI.AppDir, "XML", "Out"), "ebxml_VSED_" & sRef & "_*").Length)
        Assert.Equal({sRef, "THBKK", "VSED"}, UI.RunGet(Function() {f.lst_detail.Items(0).SubItems(1).Text, f.lst_detail.Items(0).SubItems(3).Text, f.lst_detail.Items(0).SubItems(9).Text}))
        Dim audit = Send(f)
        ' Send removes the flat file it sent.
        Assert.False(File.Exists(Path.Combine(UI.AppDir, "Txt", "CUSREP95.TXT")))

        Dim m = App.Query("Select * from response_msg Where reference_no = '" & sRef & "' Order By DepartID")
        Assert.Equal({"BKK", "MD", "TCD"}, m.Rows.Cast(Of DataRow).Select(Function(r) r("DepartID").ToString).ToArray())
        For Each r As DataRow In m.Rows
            Assert.Equal({"VSL", "A", "THBKK", "P10V001", "VESSEL SCHEDULE ACCEPTED"}, P10.Cols(r, "doc_type", "msg_status", "port_code", "doc_no", "msg_desc"))
        Next
        Dim sRcn = "V" & Right(sRef, 9) & Today.ToString("yyMMdd")
        Dim d = App.Query("Select * from cusrep_det_edi Where reference_no = '" & sRef & "'")
        Assert.Equal({"A", "A", "A", sRcn}, P10.Cols(d.Rows(0), "flag_accept", "flag_accept_bkk", "flag_accept_md", "received_ctrn_no"))
        Assert.Equal(sRcn, App.Query("Select received_ctrn_no from cusrep_edi Where reference_no = '" & sRef & "'").Rows(0)(0).ToString)
        Assert.Equal(3, App.Query("Select * from response_file Where reference_no = '" & sRef & "' and doc_type = 'VSL'").Rows.Count)

        ' The audit log window lists the three sends and the three answers under the reference.
        Assert.Equal(3, audit.Where(Function(a) a(0) = "Send File" AndAlso a(1) = sRef AndAlso a(3) = "Success" AndAlso a(4).Contains("SendFile ebxml_VSED_" & sRef & "_")).Count)
        Assert.Equal(3, audit.Where(Function(a) a(0) = "Receive File" AndAlso a(1) = sRef AndAlso a(3) = "Success" AndAlso a(4).Contains("_" & sRef & "_")).Count)

        ' Its OK opens tracking: Customs' answer for the schedule.
        Dim t = AuditOkOpensTracking()
        Dim detail = Track(t, 0, 0, New DateTime(2025, 1, 15), sRef)
        Assert.Equal({"P10V001", "VESSEL SCHEDULE ACCEPTED", "A", Today.ToString("dd/MM/yyyy"), "THBKK"}, {detail(2), detail(3), detail(4), Left(detail(5), 10), detail(6)})
        P10.Close(t)
    End Sub

    ' A bill whose port of loading is blank is rejected: that bill goes to 'E' with the answer's reason,
    ' the other bill stays sent, and tracking shows the reject.
    <Fact>
    Public Sub BlankPortOfLoadingIsRejected()
        Const sRef = "P10MMREJ00001"
        App.Exec("Insert Into hman_edi(seq_no, reference_no, voyage, callsign, arrival_date, berth_date, processing_indicator, shipagent_code, container_opt_tax_id, company_tax_no, received_ctrn_no, active_status) values (901, '" & sRef & "', 'P10V101', 'ZLP10A', '2025-01-20 00:00:00', '2025-01-20 00:00:00', '23', 'P10AGENT', '0105551000022', '0105551000011', 'RCN0000101', 'Y')")
        For Each sBL In {"P10BL0101", "P10BL0102"}
            App.Exec("Insert Into hman_bl_edi(seq_no, priority_no, reference_no, bl_no, callsign, voyage, arrival_date, pol, port_of_discharge, label_status, label_status_bkk, label_status_md, active_status) values (1, 1, '" & sRef & "', '" & sBL & "', 'ZLP10A', 'P10V101', '2025-01-20 00:00:00', 'SGSIN', 'THBKK', 'N', 'N', 'N', 'Y')")
        Next
        ' The manifest's flat file: the sample's header and bill, twice, the first bill with no port of loading.
        Dim aLine = File.ReadAllLines(DataFile("mman_flat.txt"), P10.Thai)
        Dim aFlat As New List(Of String) From {P10.Overlay(aLine(0), 1, sRef)}
        aFlat.Add(P10.Overlay(P10.Overlay(aLine(1), 1, "P10BL0101".PadRight(35)), 36, "     "))
        aFlat.Add(P10.Overlay(aLine(1), 1, "P10BL0102".PadRight(35)))
        P10.WriteLines(Path.Combine(UI.AppDir, "Txt", "MMAN95.TXT"), aFlat)

        Dim f = OpenSend()
        UI.Run(Sub() f.chkMMAN.Checked = True)
        Assert.Equal(2, UI.RunGet(Function() f.lst_detail.Items.Count))
        Send(f)

        Dim b = App.Query("Select bl_no, label_status, label_status_bkk, label_status_md from hman_bl_edi Where reference_no = '" & sRef & "' Order By bl_no")
        Assert.Equal({"P10BL0101", "E", "E", "E"}, P10.Cols(b.Rows(0), 0, 4))
        Assert.Equal({"P10BL0102", "S", "S", "S"}, P10.Cols(b.Rows(1), 0, 4))
        Dim m = App.Query("Select * from response_msg Where reference_no = '" & sRef & "' and DepartID = 'TCD'")
        Assert.Equal(1, m.Rows.Count)
        Assert.Equal({"MBL", "R", "P10BL0101", "REQUIRED", "GoodsShipment/PortOfLoading is required", "THBKK"}, P10.Cols(m.Rows(0), "doc_type", "msg_status", "doc_no", "msg_code", "msg_desc", "port_code"))
        ' Each department's response_file row names that department's answer.
        Dim rf = App.Query("Select * from response_file Where reference_no = '" & sRef & "' and doc_type = 'MBL'")
        Assert.Equal(3, rf.Rows.Count)
        For Each r As DataRow In rf.Rows
            Assert.Equal(App.Query("Select file_name from response_msg Where reference_no = '" & sRef & "' and DepartID = '" & r("DepartID").ToString & "'").Rows(0)(0).ToString, r("file_name").ToString)
        Next

        Dim t = AuditOkOpensTracking()
        Dim detail = Track(t, 3, 0, New DateTime(2025, 1, 20), sRef)
        Assert.Equal({"P10BL0101", "GoodsShipment/PortOfLoading is required", "R"}, {detail(2), detail(3), detail(4)})
        P10.Close(t)
    End Sub

    ' A document the gateway can't read (a berth date that is no date) is answered with an error text
    ' file: its text goes to err_msg, the operator line goes to 'E' and the user is told to look at the
    ' error-schema page.
    <Fact>
    Public Sub UnreadableDocumentGetsTheErrorText()
        Const sRef = "P10SAERR00001"
        App.Exec("Insert Into mman_edi(seq_no, reference_no, voyage, callsign, arrival_date, processing_indicator, port_of_discharge, shipagent_tax_id, company_tax_no, received_ctrn_no, active_status) values (901, '" & sRef & "', 'P10V201', 'ZLP10A', '2025-01-22 00:00:00', '23', 'THBKK', '0105551000011', '0105551000011', 'RCN0000201', 'Y')")
        App.Exec("Insert Into mman_bl_edi(seq_no, priority_no, reference_no, voyage, callsign, arrival_date, container_opt_tax_id, label_status, label_status_bkk, label_status_md, active_status) values (1, 1, '" & sRef & "', 'P10V201', 'ZLP10A', '2025-01-22 00:00:00', '0105551000022', 'N', 'N', 'N', 'Y')")
        WriteFlat("SAOPER95.TXT", "saoper_flat.txt", sRef, Function(s) If(s.Length = 176, P10.Overlay(s, 129, "20251345"), s))

        Dim f = OpenSend()
        UI.Run(Sub() f.chkSAOMAN.Checked = True)
        UI.ClearMessages()
        Send(f)

        Assert.Contains("Response Error Schema Please Check By Error Schema Page.", UI.AllMessages())
        Dim e = App.Query("Select * from err_msg Where Reference_No = '" & sRef & "'")
        Assert.Equal(3, e.Rows.Count)
        Assert.Equal({"SCHEMA", "/CustomsShipAgentOperator/DocumentControl/BerthDate", "BerthDate '2025-13-45' is not a date (yyyy-MM-dd)"}, P10.Cols(e.Rows(0), "Error_Type", "Error_Item", "Error_Description"))
        Assert.Equal({"E", "S", "S"}, P10.Cols(App.Query("Select * from mman_bl_edi Where reference_no = '" & sRef & "'").Rows(0), "label_status", "label_status_bkk", "label_status_md"))
        Assert.Equal(0, App.Query("Select * from response_msg Where reference_no = '" & sRef & "'").Rows.Count)
        ' The answers are taken: nothing is left in the receive folder.
        Assert.Empty(Directory.GetFiles(Path.Combine(UI.AppDir, "XML", "In")))
        P10.Close(AuditOkOpensTracking())
    End Sub

    ' An accept that can't be stored in full (the second bill's message starts with no declaration number, and
    ' its first 16 characters don't fit the declaration number's column) is not filed as received: the answer
    ' stays in the receive folder for the next receive; the first bill is accepted, the second stays sent
    ' (issue 45).
    <Fact>
    Public Sub AcceptThatCannotBeStoredStaysToBeReceivedAgain()
        Const sRef = "P10MMACC00001"
        P10.Arrange()
        App.Exec("Insert Into hman_edi(seq_no, reference_no, voyage, callsign, arrival_date, berth_date, processing_indicator, shipagent_code, container_opt_tax_id, company_tax_no, received_ctrn_no, active_status) values (902, '" & sRef & "', 'P10V102', 'ZLP10A', '2025-01-21 00:00:00', '2025-01-21 00:00:00', '23', 'P10AGENT', '0105551000022', '0105551000011', 'RCN0000102', 'Y')")
        For Each sBL In {"P10BL0111", "P10BL0112"}
            App.Exec("Insert Into hman_bl_edi(seq_no, priority_no, reference_no, bl_no, callsign, voyage, arrival_date, pol, port_of_discharge, label_status, active_status) values (1, 1, '" & sRef & "', '" & sBL & "', 'ZLP10A', 'P10V102', '2025-01-21 00:00:00', 'SGSIN', 'THBKK', 'S', 'Y')")
        Next
        Dim sAnswer = Path.Combine(UI.AppDir, "XML", "In", "ebxml_MMAA_" & sRef & "_0001_0000_RECV_20250121120000_TCD.XML")
        File.WriteAllText(sAnswer, "<ManifestResponse><DocumentControl><ReferenceNumber>" & sRef & "</ReferenceNumber><MessageType>MMAA</MessageType><RegistrationID>TH0041010353980000000010001T5</RegistrationID></DocumentControl>" &
            "<ManifestAccept><ReceivedControlNumber>RCN0000102</ReceivedControlNumber><PortCode>THBKK</PortCode><DocumentNumber>P10BL0111</DocumentNumber><Message>MMMACC00001-001 MASTER BL ACCEPTED</Message></ManifestAccept>" &
            "<ManifestAccept><ReceivedControlNumber>RCN0000102</ReceivedControlNumber><PortCode>THBKK</PortCode><DocumentNumber>P10BL0112</DocumentNumber><Message>BILL OF LADING ACCEPTED</Message></ManifestAccept></ManifestResponse>")

        Send(OpenSend())

        Dim b = App.Query("Select bl_no, label_status from hman_bl_edi Where reference_no = '" & sRef & "' Order By bl_no")
        Assert.Equal({"P10BL0111", "A"}, P10.Cols(b.Rows(0), 0, 2))
        Assert.Equal({"P10BL0112", "S"}, P10.Cols(b.Rows(1), 0, 2))
        Assert.True(File.Exists(sAnswer), "the answer was taken as received")
        Assert.False(File.Exists(Path.Combine(UI.AppDir, "XML", "In", "Back", Path.GetFileName(sAnswer))))
        File.Delete(sAnswer)
        P10.Close(AuditOkOpensTracking())
    End Sub

    ' A reject of several bills leaves no connection to the database open: the program holds no more after
    ' Send than before (issue 45).
    <Fact>
    Public Sub RejectOfSeveralBillsLeavesNoConnectionOpen()
        Const sRef = "P10MMREJ00002"
        P10.Arrange()
        App.Exec("Insert Into hman_edi(seq_no, reference_no, voyage, callsign, arrival_date, berth_date, processing_indicator, shipagent_code, container_opt_tax_id, company_tax_no, received_ctrn_no, active_status) values (903, '" & sRef & "', 'P10V103', 'ZLP10A', '2025-01-22 00:00:00', '2025-01-22 00:00:00', '23', 'P10AGENT', '0105551000022', '0105551000011', 'RCN0000103', 'Y')")
        ' The manifest's flat file: the sample's header and four bills, none with a port of loading.
        Dim aLine = File.ReadAllLines(DataFile("mman_flat.txt"), P10.Thai)
        Dim aFlat As New List(Of String) From {P10.Overlay(aLine(0), 1, sRef)}
        For i = 1 To 4
            Dim sBL = "P10BL012" & i
            App.Exec("Insert Into hman_bl_edi(seq_no, priority_no, reference_no, bl_no, callsign, voyage, arrival_date, pol, port_of_discharge, label_status, label_status_bkk, label_status_md, active_status) values (" & i & ", " & i & ", '" & sRef & "', '" & sBL & "', 'ZLP10A', 'P10V103', '2025-01-22 00:00:00', 'SGSIN', 'THBKK', 'N', 'N', 'N', 'Y')")
            aFlat.Add(P10.Overlay(P10.Overlay(aLine(1), 1, sBL.PadRight(35)), 36, "     "))
        Next
        P10.WriteLines(Path.Combine(UI.AppDir, "Txt", "MMAN95.TXT"), aFlat)

        Dim f = OpenSend()
        UI.Run(Sub() f.chkMMAN.Checked = True)
        Dim nBefore = SqlConnections()
        Send(f)
        Dim nAfter = SqlConnections()

        Assert.Equal(4, App.Query("Select * from hman_bl_edi Where reference_no = '" & sRef & "' and label_status = 'E'").Rows.Count)
        Assert.True(nAfter <= nBefore, "connections open before Send: " & nBefore & ", after: " & nAfter)
        P10.Close(AuditOkOpensTracking())
    End Sub

    ' Send needs an agency: with none ticked nothing is marked sent and the gateway is not started.
    <Fact>
    Public Sub SendWithoutAgencyIsRefused()
        Dim f = OpenSend()
        UI.ClearMessages()
        UI.Run(Sub()
                   f.cbCustoms.Checked = False
                   f.btn_send.PerformClick()
               End Sub)
        Assert.Contains("กรุณาเลือกหน่วยงานที่จะส่งข้อมูลก่อน", UI.AllMessages())
        Assert.False(UI.RunGet(Function() App.Main.MdiChildren.Any(Function(c) TypeOf c Is dw_auditlog)))
        P10.Close(f)
    End Sub

    ' A change manifest (RMMAN) ticked, then OPS: its XML is made again, now for OPS too.
    <Fact>
    Public Sub OpsTickedRemakesTheChangeManifestXml()
        Const sRef = "P10RMOPS00001"
        Dim sFlat = Path.Combine(UI.AppDir, "Txt", "RMMAN95.TXT")
        P10.WriteLines(sFlat, {(sRef & "0105551000011000000").PadRight(187)})
        Dim f = OpenSend()
        Dim sOut = Path.Combine(UI.AppDir, "XML", "Out")
        UI.Run(Sub() f.chkRMMAN.Checked = True)
        Assert.Single(Directory.GetFiles(sOut, "ebxml_RMMAN_" & sRef & "_*"))
        UI.Run(Sub() f.cbOPS.Checked = True)
        Assert.Equal(2, Directory.GetFiles(sOut, "ebxml_RMMAN_" & sRef & "_*").Length)
        UI.Run(Sub()
                   f.cbOPS.Checked = False
                   f.chkRMMAN.Checked = False
               End Sub)
        P10.Close(f)
        File.Delete(sFlat)
    End Sub

    ' A change manifest of an MMAN: each detail line lists its container operator and bill (issue 43).
    <Fact>
    Public Sub ChangeManifestDetailListsOperatorAndBill()
        Const sRef = "P10RMDET00001"
        Dim f = OpenSend()
        Dim sFlat = Path.Combine(UI.AppDir, "Txt", "RMMAN95.TXT")
        P10.WriteLines(sFlat, {(sRef & "0105551000011".PadRight(17) & "000000" & "MMAN").PadRight(187),
                               ("A" & "0105551000022".PadRight(17) & "00000000001" & "P10U1234567".PadRight(17) & "P10BL0201").PadRight(81) & "Y"})
        UI.Run(Sub() f.chkRMMAN.Checked = True)
        Assert.Equal({sRef, "0105551000022", "P10BL0201", "RMMAN"}, UI.RunGet(Function() {f.lst_detail.Items(0).SubItems(1).Text, f.lst_detail.Items(0).SubItems(4).Text, f.lst_detail.Items(0).SubItems(5).Text, f.lst_detail.Items(0).SubItems(9).Text}))
        UI.Run(Sub() f.chkRMMAN.Checked = False)
        P10.Close(f)
        File.Delete(sFlat)
    End Sub

    ' TSHIP or TGDS ticked while the applicant folder holds no flat file for it lists nothing.
    <Fact>
    Public Sub TshipOrTgdsWithNoFlatFileListsNothing()
        Tship.Arrange()
        File.Delete(Tship.Folder("TSHIP95.TXT"))
        File.Delete(Tship.Folder("TGDS95.TXT"))
        Dim f = App.OpenFromMenu(Of SendReceive)(App.Main.SendReceiveToolStripMenuItem)
        For Each box In {f.chkTSHIP, f.chkTGDS}
            UI.Run(Sub() box.Checked = True)
            Assert.Equal(0, UI.RunGet(Function() f.lst_header.Items.Count))
            UI.Run(Sub() box.Checked = False)
        Next
        P10.Close(f)
    End Sub

    ' ---- steps ----

    Private Shared Function DataFile(ByVal sName As String) As String
        Return Path.GetFullPath(Path.Combine(UI.AppDir, "..", "..", "..", "data", sName))
    End Function

    ' The connections this machine holds open to the SQL Server stand-in: the program's, pooled ones included.
    Private Shared Function SqlConnections() As Integer
        Dim m = Text.RegularExpressions.Regex.Match(modGParam.StrConn, "Server=[^;,]*,(\d+)")
        Dim sPort = ":" & CInt(If(m.Success, m.Groups(1).Value, "1433")).ToString("X4")
        Return File.ReadAllLines("/proc/net/tcp").Skip(1).Select(Function(l) l.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)).Count(Function(a) a(2).EndsWith(sPort) AndAlso a(3) = "01")
    End Function

    ' Writes the flat file a document form would write (into the profile's folder, .\Txt), taken from a
    ' sample with the reference number sRef in each header record.
    Private Shared Sub WriteFlat(ByVal sName As String, ByVal sSample As String, ByVal sRef As String, ByVal change As Func(Of String, String))
        Dim aLine = File.ReadAllLines(DataFile(sSample), P10.Thai).Select(Function(s) If(s.StartsWith("P10SAMPLE"), P10.Overlay(s, 1, sRef), s))
        If change IsNot Nothing Then aLine = aLine.Select(change)
        P10.WriteLines(Path.Combine(UI.AppDir, "Txt", sName), aLine)
    End Sub

    ' Opens Send & Receive from the menu.
    Private Shared Function OpenSend() As SendReceive
        P10.Arrange()
        Return App.OpenFromMenu(Of SendReceive)(App.Main.SendReceiveToolStripMenuItem)
    End Function

    ' Clicks Send; returns the audit log window's rows (action, reference, time, status, text).
    Private Shared Function Send(ByVal f As SendReceive) As List(Of String())
        UI.Run(Sub() f.btn_send.PerformClick())
        Return UI.RunGet(Function()
                             Dim w = App.Main.MdiChildren.OfType(Of dw_auditlog)().First()
                             Dim a As New List(Of String())
                             For Each it As ListViewItem In w.ls_transaction.Items
                                 a.Add({it.SubItems(1).Text, it.SubItems(2).Text, it.SubItems(3).Text, it.SubItems(4).Text, it.SubItems(5).Text})
                             Next
                             Return a
                         End Function)
    End Function

    Private Shared Function AuditOkOpensTracking() As tracking
        UI.Run(Sub() App.Main.MdiChildren.OfType(Of dw_auditlog)().First().btn_ok.PerformClick())
        Assert.Contains("Send & Receive File Success", UI.AllMessages())
        Return UI.RunGet(Function() App.Main.MdiChildren.OfType(Of tracking)().First())
    End Function

    ' In tracking: document type, department and arrival dates, List, then a click on the reference;
    ' returns the first answer row.
    Private Shared Function Track(ByVal t As tracking, ByVal iDoc As Integer, ByVal iDept As Integer, ByVal dArrival As DateTime, ByVal sRef As String) As String()
        Return UI.RunGet(Function()
                             App.Pick(t.cbDoctype, iDoc)
                             App.Pick(t.cbDepart, iDept)
                             t.dtp_sDate.Value = dArrival
                             t.dtp_eDate.Value = dArrival
                             t.btn_list.PerformClick()
                             Dim it = t.lst_header.Items.Cast(Of ListViewItem)().First(Function(x) x.SubItems(1).Text = sRef)
                             it.Selected = True
                             GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(t.lst_header, New Object() {EventArgs.Empty})
                             Dim r = t.lst_detail.Items(0)
                             Return Enumerable.Range(0, r.SubItems.Count).Select(Function(i) r.SubItems(i).Text).ToArray()
                         End Function)
    End Function

End Class
