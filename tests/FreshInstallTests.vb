Imports System.IO
Imports System.Reflection
Imports Xunit
Imports ZenneLin

' Issue 17: on a new database (src/Database's schema and seed, then the program's own start) the jobs that
' read this install's own settings run without hand edits: Send & Receive's receive lists the applicant
' gateway set (job 18), Change Manifest writes its RMMAN file (job 14), and Message Error Schema reads the
' two dates its calendar writes as dd/MM/yyyy (job 5), under the culture start.sh and tests/run.sh set.
Public Class FreshInstallTests

    ' Send: the gateway runs, then receive lists the main set and the applicant set (backup_gateway_app, as the
    ' start copies it into xml_doc_path_app) and the audit log window opens.
    <Fact>
    Public Sub SendReceivesFromTheApplicantGatewaySet()
        P10.Arrange()
        Dim f = App.OpenFromMenu(Of SendReceive)(App.Main.SendReceiveToolStripMenuItem)
        UI.Run(Sub() f.btn_send.PerformClick())
        Assert.True(UI.RunGet(Function() App.Main.MdiChildren.Any(Function(c) TypeOf c Is dw_auditlog)))
        ' Receive made the applicant set's Back folder in the gateway's applicant receive folder.
        Assert.True(Directory.Exists(Path.Combine(UI.AppDir, "XML", "App", "In", "Back")))
        UI.Run(Sub() App.Main.MdiChildren.OfType(Of dw_auditlog)().First().Close())
        P10.Close(f)
    End Sub

    ' Export writes the amendment's RMMAN flat file where the new database's profile names it, beside the
    ' other documents' files.
    <Fact>
    Public Sub ChangeManifestExportWritesTheRmmanFile()
        App.Start()
        Dim p = App.Query("Select rmman_xml_file, pathXMLFile from profile").Rows(0)
        Dim sFlat = Path.Combine(UI.AppDir, "Txt", "RMMAN95.TXT")
        P8C.WithProfile("0105558000011", "P8CUSER", p(0).ToString, p(1).ToString,
            Sub()
                Dim sRef As String = Nothing
                Dim f = P8C.ExportSaoperChange(sRef)
                Assert.True(File.Exists(sFlat), "no RMMAN file: " & UI.AllMessages())
                Assert.Equal(sRef, Left(File.ReadAllLines(sFlat, P8C.Thai)(0), 13))
                File.Delete(sFlat)
                P8C.Close(f)
            End Sub)
    End Sub

    ' Both dates picked with the form's calendar: List shows the errors of those days only.
    <Fact>
    Public Sub ErrorSchemaListsTheDaysOfBothDates()
        App.Start()
        App.Exec("Insert Into err_msg (Transaction_No, Reference_No, Error_Type, Error_Item, ErrorDate, Error_Description) Values ('P17TR1', 'P17ERR0000001', 'SCHEMA', 'ITEM 1', '2026-11-13 23:30:00', 'P17 in range')")
        App.Exec("Insert Into err_msg (Transaction_No, Reference_No, Error_Type, Error_Item, ErrorDate, Error_Description) Values ('P17TR2', 'P17ERR0000002', 'SCHEMA', 'ITEM 2', '2026-11-14 08:00:00', 'P17 after the range')")
        Dim frm = App.OpenFromMenu(Of Track_ErrSchema)(App.Main.MessageErrorSchemaToolStripMenuItem)
        UI.ClearMessages()
        Dim aRef = UI.RunGet(Function()
                                 Dim cal = UI.Field(Of MonthCalendar)(frm, "MonthCalendar1")
                                 For Each aPick In {({"btn_sdate", "2026-11-12"}), ({"btn_edate", "2026-11-13"})}
                                     UI.Field(Of Button)(frm, aPick(0)).PerformClick()
                                     cal.SetDate(Date.ParseExact(aPick(1), "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture))
                                     GetType(MonthCalendar).GetMethod("OnDateSelected", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(cal, New Object() {New DateRangeEventArgs(cal.SelectionStart, cal.SelectionEnd)})
                                 Next
                                 frm.btn_list.PerformClick()
                                 Dim a = frm.lst_error.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text & " " & i.SubItems(5).Text).Where(Function(s) s.StartsWith("P17")).ToArray()
                                 frm.Close()
                                 Return a
                             End Function)
        Assert.Equal({"P17ERR0000001 13/11/2026"}, aRef)
        Assert.Equal("", UI.AllMessages())
    End Sub

End Class
