Imports Xunit
Imports ZenneLin

' Job 5: View: Message Error Schema, Log Edit Data, Tracking Send & Receive and the audit log show
' their rows.
Public Class ViewTests
    ''' <summary>
    ''' SingleOrDefault returns Nothing when no item has key in column col, which the callers catch
    ''' with Assert.NotNull. It throws when two items match, so a key that is listed twice fails the
    ''' test.
    ''' </summary>
    Private Shared Function Row(ByVal lst As ListView, ByVal col As Integer, ByVal key As String) As ListViewItem
        Return lst.Items.Cast(Of ListViewItem).SingleOrDefault(Function(i) i.SubItems(col).Text = key)
    End Function

    <Fact>
    Public Sub ErrorSchemaListsErrors()
        App.Start()
        App.Exec("Insert Into err_msg (Transaction_No, Reference_No, Error_Type, Error_Item, ErrorDate, Error_Description) Values ('P6TR1', 'P6ERR00000001', 'SCHEMA', 'ITEM 7', '2026-12-14 08:00:00', 'P6 element VoyageNo is missing')")
        Dim frm = App.OpenFromMenu(Of Track_ErrSchema)(App.Main.MessageErrorSchemaToolStripMenuItem)
        UI.ClearMessages()
        UI.Run(Sub()
                   ' Only a start date: the code asks for the end date and lists every error.
                   frm.txt_sdate.Text = "14/12/2026"
                   frm.btn_list.PerformClick()
                   Dim item = Row(frm.lst_error, 2, "P6ERR00000001")
                   Assert.NotNull(item)
                   ' Columns 1, 3, 4 and 5 are transaction, type, item and date. The date column
                   ' shows the ErrorDate as day/month/year only; the row's time is dropped.
                   Assert.Equal({"P6TR1", "SCHEMA", "ITEM 7", "14/12/2026"}, {item.SubItems(1).Text, item.SubItems(3).Text, item.SubItems(4).Text, item.SubItems(5).Text})
                   ' Setting Selected does not raise the list's Click event, so Raise fires Click
                   ' by hand. That handler is what fills txt_desc from the selected row.
                   item.Selected = True
                   Raise(frm.lst_error, "Click")
                   Assert.Equal("P6 element VoyageNo is missing", frm.txt_desc.Text)
                   frm.Close()
               End Sub)
        ' Assert.Equal, not Contains, is used here, so any other message box answered during the
        ' step also fails the test.
        Assert.Equal("กรุณา ป้อนข้อมูล End date", UI.AllMessages())
    End Sub

    <Fact>
    Public Sub LogEditDataListsEditsOfTheReference()
        App.Start()
        App.Exec("Insert Into tblLogEditField (DocType, RefNo, FieldNameEdit, OldData, NewData, LastUpdate, LastUser) Values ('CUSREP', 'P6LOG00000001', 'voyage', 'V1', 'V2', '2026-12-14 09:15:00', 'Administrator')")
        App.Exec("Insert Into tblLogEditField (DocType, RefNo, FieldNameEdit, OldData, NewData, LastUpdate, LastUser) Values ('CUSREP', 'P6LOG00000002', 'callsign', 'A', 'B', '2026-12-14 09:16:00', 'Administrator')")
        App.Exec("Insert Into tblLogEditField (DocType, RefNo, FieldNameEdit, OldData, NewData, LastUpdate, LastUser) Values ('CUSREP', 'P6LOG00000002', 'vessel', 'C', 'D', '2026-12-14 09:16:00', 'Administrator')")
        Dim frm = App.OpenFromMenu(Of LogEdittracking)(App.Main.LogEditDataToolStripMenuItem)
        UI.ClearMessages()
        UI.Run(Sub()
                   frm.btn_list.PerformClick()
                   Assert.Equal(0, frm.lst_header.Items.Count)
                   frm.cbDoctype.Text = "CUSREP"
                   ' Setting the document type alone leaves cbRefno unfilled; the list is filled
                   ' by its DropDown handler. That handler only runs when DropDown is raised by
                   ' hand.
                   Raise(frm.cbRefno, "DropDown")
                   ' A reference with two logged fields is listed once.
                   Assert.Equal(1, frm.cbRefno.Items.Cast(Of Object).Count(Function(i) frm.cbRefno.GetItemText(i) = "P6LOG00000002"))
                   ' FindStringExact gives the index of the item whose text is exactly the first
                   ' reference, so the listing is limited to that one log row.
                   frm.cbRefno.SelectedIndex = frm.cbRefno.FindStringExact("P6LOG00000001")
                   frm.btn_list.PerformClick()
                   Assert.Equal(1, frm.lst_header.Items.Count)
                   Dim item = frm.lst_header.Items(0)
                   ' Skip(1) drops the item's own text. The seven columns that follow are compared
                   ' in order, and LastUpdate is shown with its time to the second.
                   Assert.Equal({"CUSREP", "P6LOG00000001", "voyage", "V1", "V2", "Administrator", "14/12/2026 09:15:00"}, item.SubItems.Cast(Of ListViewItem.ListViewSubItem).Skip(1).Select(Function(s) s.Text).ToArray())
                   frm.Close()
               End Sub)
        Assert.Equal("Please Choose Document Type Before List Data", UI.AllMessages())
    End Sub

    <Fact>
    Public Sub TrackingListsDocumentsAndTheirResponses()
        App.Start()
        App.Exec("Insert Into cusrep_edi (reference_no, received_ctrn_no, processing_indicator, callsign, arrival_date) Values ('P6TRK00000001', 'CTRN-P6', '23', 'P6CSTR', '2026-12-14 07:00:00')")
        App.Exec("Insert Into cusrep_det_edi (reference_no, voyage, arrival_date) Values ('P6TRK00000001', 'T61', '2026-12-14 07:00:00')")
        ' The response file and response message both carry the reference and department TCD.
        ' Together they make the row that the detail list shows once the header row is clicked.
        App.Exec("Insert Into response_file (seq_no, file_name, file_date, file_status, doc_no, doc_type, reference_no, DepartID) Values (1, 'P6TRK00000001_VSL_TCD', getdate(), 'A', 'DOC61', 'VSL', 'P6TRK00000001', 'TCD')")
        Dim fileName = "VSEA_TCD_P6TRK00000001_XXXXXXXXXXXXXXXXX20261214083000_1.xml"
        App.Exec("Insert Into response_msg (seq_no, file_name, created_date, doc_no, doc_type, port_code, item_no, msg_code, msg_desc, msg_status, reference_no, DepartID) Values ('1', '" & fileName & "', getdate(), 'DOC61', 'VSL', 'THBKK', 1, 'OK', 'P6 VESSEL ACCEPTED', 'A', 'P6TRK00000001', 'TCD')")
        Dim frm = App.OpenFromMenu(Of tracking)(App.Main.TrackingSendReceiveToolStripMenuItem)
        UI.ClearMessages()
        UI.Run(Sub()
                   ' The three List clicks run in order. With no type, the first raises the first
                   ' message. With a type but no department, the second raises the second message.
                   ' Only the third, with department and dates set, lists rows.
                   frm.btn_list.PerformClick()
                   frm.cbDoctype.Text = "CUSREP"
                   frm.btn_list.PerformClick()
                   frm.cbDepart.Text = "กรมศุลกากร(Customs)"
                   frm.dtp_sDate.Value = New Date(2026, 12, 14) : frm.dtp_eDate.Value = New Date(2026, 12, 14)
                   frm.btn_list.PerformClick()
                   Dim item = Row(frm.lst_header, 1, "P6TRK00000001")
                   Assert.NotNull(item)
                   Assert.Equal({"CTRN-P6", "P6CSTR", "14/12/2026 07:00:00"}, {item.SubItems(2).Text, item.SubItems(4).Text, item.SubItems(5).Text})
                   item.Selected = True
                   ' Raising Click on the selected header row fills lst_detail with that
                   ' reference's responses; exactly one is expected.
                   Raise(frm.lst_header, "Click")
                   Assert.Equal(1, frm.lst_detail.Items.Count)
                   ' Skip(2) drops the first two subitems. The next five are the document number,
                   ' description, status, time and port.
                   Assert.Equal({"DOC61", "P6 VESSEL ACCEPTED", "A", "14/12/2026 08:30:00", "THBKK"}, frm.lst_detail.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Skip(2).Select(Function(s) s.Text).ToArray())
                   frm.Close()
               End Sub)
        ' Messages are joined with " | " in the order they were answered, so this string also
        ' checks the order of the two refusals.
        Assert.Equal("Please Choose Document Type Before List Data | Please Choose Department Before List Data", UI.AllMessages())
    End Sub

    ' The audit log read from the audit database (AudiFg 'D'), opened as Send & Receive opens it
    ' after counting the rows already there; a failed send resets the document's sent flag.
    <Fact>
    Public Sub AuditLogShowsNewRowsAndResetsFailedSends()
        App.Start()
        ' All five audit settings are saved so the Finally block can put them back for later
        ' tests, even when an assert fails.
        Dim saved = App.Query("select AudiFg, AudiServer, AudiDB, AudiUser, AudiPass from xml_doc_path").Rows(0)
        ' 'D' makes the form read tblAudilog from the database named here. The test points it at
        ' the same server, database and login the program already uses.
        App.Exec("Update xml_doc_path Set AudiFg = 'D', AudiServer = '" & modGParam.sServer & "', AudiDB = '" & modGParam.sDB & "', AudiUser = '" & modGParam.sUser & "', AudiPass = '" & modGParam.sPassword & "'")
        Try
            App.Exec("Insert Into hman_bl_edi (reference_no, label_status) Values ('P6AUD00000002', 'S')")
            Dim lastId = App.Query("select max(ID) from tblAudilog").Rows(0)(0)
            ' c_lineAudilog is set to the highest ID already in tblAudilog, or 0 when the table is
            ' empty (max gives NULL). Only the three rows inserted below come after it.
            modGParam.c_lineAudilog = If(IsDBNull(lastId), 0, CInt(lastId))
            App.Exec("Insert Into tblAudilog (MailBox, ActionDate, Status, FileName, Refno, Action) Values ('AAAA', '2026-12-14 10:00:00', 'Success', 'MMAN_P6AUD00000001_TCD.xml', 'P6AUD00000001', 'Send File')")
            App.Exec("Insert Into tblAudilog (MailBox, ActionDate, Status, FileName, Refno, Action) Values ('AAAA', '2026-12-14 10:01:00', 'Failed', 'MMAN_P6AUD00000002_TCD.xml', 'P6AUD00000002', 'Send File')")
            App.Exec("Insert Into tblAudilog (MailBox, ActionDate, Status, FileName, Refno, Action) Values ('ZZZZ', '2026-12-14 10:02:00', 'Success', 'MMAN_P6AUD00000003_TCD.xml', 'P6AUD00000003', 'Send File')")
            Dim refs = AuditLogRows()
            Assert.Equal({"P6AUD00000001|Success", "P6AUD00000002|Failed"}, refs)
            Assert.Equal("N", App.Query("select label_status from hman_bl_edi where reference_no = 'P6AUD00000002'").Rows(0)(0).ToString)
        Finally
            ' The settings are restored as text. A NULL saved value comes back through ToString as
            ' an empty string.
            App.Exec("Update xml_doc_path Set AudiFg = '" & saved(0).ToString & "', AudiServer = '" & saved(1).ToString & "', AudiDB = '" & saved(2).ToString & "', AudiUser = '" & saved(3).ToString & "', AudiPass = '" & saved(4).ToString & "'")
        End Try
    End Sub

    ' Opens the audit log form as Send & Receive does and gives its rows as "reference|status".
    Private Function AuditLogRows() As String()
        Return UI.RunGet(Function()
                             ' The form is shown as an MDI child of the main form and read right
                             ' after Show. This relies on its list being filled while it loads,
                             ' before any timer or later event.
                             Dim frm As New dw_auditlog
                             frm.MdiParent = App.Main
                             frm.Show()
                             ' Columns 2 and 4 hold the reference and the status; the assert
                             ' compares them as "reference|status".
                             Dim r = frm.ls_transaction.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text & "|" & i.SubItems(4).Text).ToArray()
                             frm.Close()
                             Return r
                         End Function)
    End Function

    ' The audit log read from today's log file (AudiFg 'F'): a blank line, a line of four fields and a
    ' file name with the prefix and an underscore do not end the read; the failed send after them is
    ' listed and resets the document's sent flag.
    <Fact>
    Public Sub AuditLogFileReadsPastLinesItCannotRead()
        App.Start()
        ' Only AudiFg and pathaudilog are changed here, so only they are saved for the Finally
        ' block.
        Dim saved = App.Query("select AudiFg from xml_doc_path").Rows(0)(0).ToString
        Dim savedPath = modGParam.pathaudilog
        ' The last active prefix row gives the prefix. The reference is that prefix followed by
        ' fixed digits, so the form can tell it is a document reference.
        Dim sPrefix = App.Query("select prefix from reference_no where active_status = 'Y'").Rows.Cast(Of DataRow).Last()(0).ToString
        Dim sRef = sPrefix & "261200061"
        ' The log goes into its own P6F folder under the program's directory. The trailing
        ' separator is needed because pathaudilog is joined with the file name by concatenation.
        Dim sDir = IO.Path.Combine(UI.AppDir, "XML", "Audit", "P6F") & IO.Path.DirectorySeparatorChar
        App.Exec("Update xml_doc_path Set AudiFg = 'F'")
        Try
            App.Exec("Insert Into hman_bl_edi (reference_no, label_status) Values ('" & sRef & "', 'S')")
            IO.Directory.CreateDirectory(sDir)
            ' The log is named after today's date, as the form reads it. The first three lines are
            ' blank, split by ':' into only four fields, and a file name with the prefix and an
            ' underscore. Only the fourth line is expected in the list.
            IO.File.WriteAllLines(sDir & Today.ToString("yyyyMMdd") & ".log", {"", "10:00:00:SendFile MMAN_TCD.xml", "10:00:01:SendFile MMAN_" & sPrefix & "_1.xml:Success", "10:00:02:SendFile MMAN_TCD_" & sRef & ".xml:Failed"})
            ' A count of 0 makes the form read the log from its first line.
            modGParam.pathaudilog = sDir : modGParam.c_lineAudilog = 0
            UI.ClearMessages()
            Dim refs = AuditLogRows()
            Assert.Equal({sRef & "|Failed"}, refs)
            Assert.Equal("N", App.Query("select label_status from hman_bl_edi where reference_no = '" & sRef & "'").Rows(0)(0).ToString)
            ' An empty message text shows that no message box was answered, so no line the form
            ' skipped raised one.
            Assert.Equal("", UI.AllMessages())
        Finally
            modGParam.pathaudilog = savedPath
            App.Exec("Update xml_doc_path Set AudiFg = '" & saved & "'")
            ' The document row is deleted here, unlike in the database-audit test, because its
            ' reference comes from the live prefix rather than a fixed test code.
            App.Exec("Delete From hman_bl_edi where reference_no = '" & sRef & "'")
        End Try
    End Sub
End Class
