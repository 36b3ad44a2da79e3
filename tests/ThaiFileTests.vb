Imports System.IO
Imports Xunit
Imports ZenneLin

' Issue 16: files with Thai text read through FileOpen/LineInput, in the system ANSI code page (874) as on
' Windows: a flat file listed in Send & Receive, and an XML file read by frmTshipXML's Read XML.
Public Class ThaiFileTests

    Private Const MASTER_TH As String = "กัปตันสมชาย ใจดี"
    Private Const CONSIGNEE_TH As String = "บริษัท ผ้าไหมไทย จำกัด"

    ' A vessel schedule flat file (CUSREP95.TXT, code page 874, as the schedule form writes it) whose
    ' master name is Thai: ticking VSED lists its header and its detail line under its reference.
    <Fact>
    Public Sub ThaiScheduleFlatFileIsListedWithItsReference()
        Const sRef = "P16THAI000001"
        P10.Arrange()
        Dim sFlat = Path.Combine(UI.AppDir, "Txt", "CUSREP95.TXT")
        Dim aLine = File.ReadAllLines(Path.GetFullPath(Path.Combine(UI.AppDir, "..", "..", "..", "data", "cusrep_flat.txt")), P10.Thai)
        aLine(0) = P10.Overlay(P10.Overlay(aLine(0), 1, sRef), 112, MASTER_TH.PadRight(35))
        P10.WriteLines(sFlat, aLine)
        Try
            Dim f = App.OpenFromMenu(Of SendReceive)(App.Main.SendReceiveToolStripMenuItem)
            UI.ClearMessages()
            UI.Run(Sub() f.chkVSED.Checked = True)
            Dim seen = UI.RunGet(Function() f.lst_header.Items.Cast(Of ListViewItem)().Select(Function(it) it.SubItems(1).Text & "|" & it.SubItems(3).Text & "|" & it.SubItems(5).Text).ToArray())
            Dim detail = UI.RunGet(Function() f.lst_detail.Items.Cast(Of ListViewItem)().Select(Function(it) it.SubItems(1).Text & "|" & it.SubItems(9).Text).ToArray())
            P10.Close(f)
            Assert.Equal({sRef & "|VSED|P10XMLUSER"}, seen)
            Assert.Equal({sRef & "|VSED"}, detail)
        Finally
            File.Delete(sFlat)
        End Try
    End Sub

    ' A master sea cargo manifest XML (UTF-8, as customs sends it) with a Thai consignee, read by Read XML
    ' of frmTshipXML from the transshipment form: its transhipment B/L becomes the declaration's line.
    <Fact>
    Public Sub ThaiManifestXmlIsReadIntoATransshipment()
        Tship.Arrange()
        Dim sXml = Tship.MmanFile("mman_thai.xml", "MMANZLT0016", "V1601", "2024-05-16",
                                  Tship.MmanShipment("ZLTTH-T1", "3").Replace("ZLT CONSIGNEE CO", CONSIGNEE_TH))

        Dim frm = App.OpenFromMenu(Of frmTSHIP)(App.Main.TransshipmentMessageToolStripMenuItem)
        Dim counts As String = ""
        Tship.Dialog("frmTshipXML", Sub(f)
                                        Dim x = CType(f, frmTshipXML)
                                        x.txPathSource.Text = sXml
                                        x.btList.PerformClick()
                                        x.btSelect.PerformClick()
                                        counts = x.lsSelect.Items.Count & "/" & x.lsTranship.Items.Count & "/" & x.lsTranship.CheckedItems.Count
                                        x.btImTranship.PerformClick()
                                    End Sub)
        UI.Run(Sub() Tship.Ctl(Of Button)(frm, "btImXML").PerformClick())
        Tship.CheckDialogs()
        Assert.Equal("1/1/1", counts)
        Dim ref = UI.RunGet(Function() frm.txRefno.Text)
        UI.Run(Sub() frm.Close())
        Dim imp = App.Query("Select * from tship_imp_edi Where ReferenceNo = '" & ref & "'")
        Assert.Equal(1, imp.Rows.Count)
        Assert.Equal({"ZLTTH-T1", CONSIGNEE_TH}, {imp.Rows(0)("bl_no").ToString, imp.Rows(0)("ConsineeName").ToString})
    End Sub

End Class
