Imports System.Reflection
Imports Xunit
Imports ZenneLin

' Job 4: Configuration: Profile Setting (Profileconfig) and Applicant Profile (Companyconfig with
' its Applicant List, FrmBrokerApplicant). The folder dialogs cannot be driven by a test, so the
' path boxes are filled as the "..." buttons fill them. Each test puts the settings tables back.
Public Class ConfigurationTests
    ''' <summary>
    ''' Starts the application, then reads every row of each named table into its own DataTable,
    ''' keyed by table name, so Restore can write the same rows back after a test. A name given
    ''' twice keeps only its last read.
    ''' </summary>
    Private Shared Function Snapshot(ByVal ParamArray tables() As String) As Dictionary(Of String, DataTable)
        App.Start()
        Dim snap As New Dictionary(Of String, DataTable)
        For Each t In tables
            snap(t) = App.Query("select * from " & t)
        Next
        Return snap
    End Function

    ''' <summary>
    ''' Turns one cell value into SQL literal text for Restore's Insert. DBNull becomes NULL. A
    ''' string is quoted with its single quotes doubled, so O'Hara becomes 'O''Hara'. A Date is
    ''' written as 'yyyy-MM-dd HH:mm:ss'. Anything else goes through the invariant culture, so 1.5
    ''' stays "1.5" whatever the machine's locale.
    ''' </summary>
    Private Shared Function Literal(ByVal v As Object) As String
        If IsDBNull(v) Then Return "NULL"
        If TypeOf v Is String Then Return "'" & CStr(v).Replace("'", "''") & "'"
        If TypeOf v Is Date Then Return "'" & CDate(v).ToString("yyyy-MM-dd HH:mm:ss") & "'"
        Return Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Empties each snapshotted table with Delete From, then inserts every saved row again, one
    ''' Insert per row. Column names are bracketed and values come from Literal. For a table t with
    ''' columns a, b and a row (1, "x"), this runs: Insert Into t ([a],[b]) Values (1,'x').
    ''' </summary>
    Private Shared Sub Restore(ByVal snap As Dictionary(Of String, DataTable))
        For Each kv In snap
            App.Exec("Delete From " & kv.Key)
            Dim cols = kv.Value.Columns.Cast(Of DataColumn).ToList()
            For Each r As DataRow In kv.Value.Rows
                App.Exec("Insert Into " & kv.Key & " (" & String.Join(",", cols.Select(Function(c) "[" & c.ColumnName & "]")) & ") Values (" & String.Join(",", cols.Select(Function(c) Literal(r(c)))) & ")")
            Next
        Next
    End Sub

    ''' <summary>
    ''' Returns the first row of the query as strings, each trimmed so padded character columns
    ''' compare equal to typed text; a DBNull gives "". The query must return at least one row, or
    ''' Rows(0) throws.
    ''' </summary>
    Private Shared Function Values(ByVal sql As String) As String()
        Dim r = App.Query(sql).Rows(0)
        Return r.ItemArray.Select(Function(v) Convert.ToString(v, Globalization.CultureInfo.InvariantCulture).Trim()).ToArray()
    End Function

    ''' <summary>
    ''' Finds the first real (non-new) grid row whose cell in column col, trimmed, equals value; it
    ''' returns Nothing when no row matches.
    ''' </summary>
    Private Shared Function GridRow(ByVal grid As DataGridView, ByVal col As Integer, ByVal value As String) As DataGridViewRow
        Return grid.Rows.Cast(Of DataGridViewRow).FirstOrDefault(Function(r) Not r.IsNewRow AndAlso Convert.ToString(r.Cells(col).Value).Trim() = value)
    End Function

    ' A row typed into a grid's new row, as the grid hands it to its table.
    Private Shared Sub TypeGridRow(ByVal grid As DataGridView, ByVal ParamArray cells() As Object)
        ' Adds the cells straight to the DataTable the grid is bound to, in that table's column
        ' order, so the grid shows them as a new row. The grid's DataSource must be a DataTable
        ' for the CType to succeed.
        CType(grid.DataSource, DataTable).Rows.Add(cells)
    End Sub

    ''' <summary>
    ''' CAT tab of Profile Setting: picking a company fills its tax ID and ship code, and Save
    ''' writes the gateway, profile and running number. Because CAT is the default gateway, the same
    ''' save also copies its paths into xml_doc_path.
    ''' </summary>
    <Fact>
    Public Sub ProfileCatTabSavesAndSetsDefault()
        ' These are the tables this test writes. The shipagent row added next is not snapshotted;
        ' it is removed by its own Delete in Finally.
        Dim snap = Snapshot("backup_gateway", "xml_doc_path", "profile", "running_cat", "reference_no")
        App.Exec("Insert Into shipagent (shipagent_code, shipagent_name, tax_id, company_tax_id) Values ('P6PC1', 'P6 PROFILE AGENT', '0105500000071', '0105500000071')")
        Try
            Dim frm = App.OpenFromMenu(Of Profileconfig)(App.Main.ProfileSettingToolStripMenuItem)
            UI.ClearMessages()
            ' Everything that touches the form's controls runs inside UI.Run, on the form's
            ' thread.
            UI.Run(Sub()
                       Assert.True(frm.chkCAT.Checked)
                       ' The DropDown event is raised first, as opening the list by hand would,
                       ' before picking the item that FindStringExact finds by its full text.
                       Raise(frm.cbCompany, "DropDown")
                       App.Pick(frm.cbCompany, frm.cbCompany.FindStringExact("P6 PROFILE AGENT"))
                       Assert.Equal("0105500000071", frm.txt_tax.Text)
                       Assert.Equal("P6PC1", frm.txShipCode.Text)
                       frm.txt_userid.Text = "P6XMLCAT" : frm.txt_userid_app.Text = "P6APPCAT"
                       frm.txt_pathsend.Text = "P6\CAT\Send\*.xml" : frm.txt_pathrecv.Text = "P6\CAT\Recv\"
                       frm.txt_pathprogram.Text = "P6\CAT\Gateway.exe" : frm.txt_pathErrschema.Text = "P6\CAT\Err\*.txt"
                       frm.txRMMAN.Text = "P6\RMMAN\" : frm.txEDI.Text = "P6EDI\"
                       frm.rbAudiDB.Checked = True
                       ' Choosing database auditing disables the audit log path box.
                       Assert.False(frm.txt_audilog.Enabled)
                       frm.txServer.Text = "P6AUDSRV" : frm.txDB.Text = "P6AUDDB" : frm.txPort.Text = "1433" : frm.txUser.Text = "p6" : frm.txPass.Text = "p6pw"
                       ' Sets the running number of the CUSREP row (doc code in column 1) through
                       ' cell 4. EndEdit and EndCurrentEdit then commit that edit into the bound
                       ' table before Save reads it.
                       GridRow(frm.DG_Detail, 1, "CUSREP").Cells(4).Value = 42
                       frm.DG_Detail.EndEdit() : frm.BindingContext(frm.DG_Detail.DataSource).EndCurrentEdit()
                       frm.btn_save.PerformClick()
                       frm.Close()
                   End Sub)
            ' Exactly one message is expected. AllMessages joins several with " | ", so any extra
            ' message would fail this check.
            Assert.Equal("Update Success", UI.AllMessages())
            ' "D" is the database audit choice made above, and flag_default "1" shows CAT is still
            ' the default gateway.
            Assert.Equal({"P6\CAT\Send\*.xml", "P6\CAT\Recv\", "P6\CAT\Gateway.exe", "P6\CAT\Err\*.txt", "0105500000071", "P6PC1", "P6XMLCAT", "P6APPCAT", "D", "P6AUDSRV", "P6AUDDB", "1433", "p6", "p6pw", "1"},
                         Values("select sent_path, receive_path, send_receive_xml, path_receive_text_file, Company_tax_id, shipagent_code, xml_userid, xml_user_id_appli, AudiFg, AudiServer, AudiDB, AudiPort, AudiUser, AudiPass, flag_default from backup_gateway where gateway = 'CAT'"))
            ' Set Default (run by the save while CAT is the default gateway).
            Assert.Equal({"P6\CAT\Send\*.xml", "P6\CAT\Recv\", "D", "P6AUDSRV"}, Values("select sent_path, receive_path, AudiFg, AudiServer from xml_doc_path"))
            Assert.Equal({"P6\RMMAN\", "P6EDI\", "0105500000071", "P6XMLCAT", "P6PC1", "P6APPCAT"}, Values("select rmman_xml_file, pathEDIFile, company_tax_no, xml_user_id, shipagent_code, xml_user_id_appli from profile"))
            Assert.Equal("42", Values("select running from running_cat where doc_code = 'CUSREP' and active_status = 'Y'")(0))
            ' Saving the CUSREP running number also writes it to reference_no. The prefix there
            ' stays "AAAA".
            Assert.Equal({"42", "AAAA"}, Values("select running, prefix from reference_no where doc_code = 'CUSREP' and active_status = 'Y'"))
            ' The EDI path is relative, so Save creates the folder under the current directory.
            Assert.True(IO.Directory.Exists("P6EDI\"))
        Finally
            ' Runs in Finally, so the settings tables are put back even when an assertion fails.
            Restore(snap)
            App.Exec("Delete From shipagent where shipagent_code = 'P6PC1'")
        End Try
    End Sub

    ' Mono's grid does not show a tab's running numbers again after a save reloads them into the
    ' same table, so Set Default and Delete are done on the form opened afresh.
    Private Shared Function OpenOnTab(Of T As Form)(ByVal item As ToolStripMenuItem, ByVal tab As Integer) As T
        ' Opens the form from its menu item, then selects the tab at the given index on the UI
        ' thread. The tab control is found by its field name.
        Dim frm = App.OpenFromMenu(Of T)(item)
        UI.Run(Sub()
                   Dim tabs = UI.Field(Of TabControl)(frm, "TabControl1")
                   tabs.SelectedIndex = tab
               End Sub)
        Return frm
    End Function

    ''' <summary>
    ''' NETBAY and TRADESIAM tabs: each saves its gateway settings and running numbers. Set Default
    ''' moves flag_default and the default paths to that gateway, and Delete followed by Save
    ''' removes a running-number row.
    ''' </summary>
    <Fact>
    Public Sub ProfileNetbayAndTradesiamTabsSaveRunningNumbersAndSetDefault()
        Dim snap = Snapshot("backup_gateway", "xml_doc_path", "profile", "running_nb", "running_ts", "reference_no")
        Try
            UI.ClearMessages()
            ' Tab index 1 is NETBAY.
            Dim frm = OpenOnTab(Of Profileconfig)(App.Main.ProfileSettingToolStripMenuItem, 1)
            UI.Run(Sub()
                       frm.txt_userid_nb.Text = "P6XMLNB" : frm.txShipCode_nb.Text = "P6NB" : frm.txt_tax_nb.Text = "0105500000072" : frm.txt_address_nb.Text = "P6 NB ROAD"
                       frm.txt_pathsend_nb.Text = "P6\NB\Send\*.xml" : frm.txt_pathrecv_nb.Text = "P6\NB\Recv\"
                       frm.rbAudiFile_nb.Checked = True : frm.txt_audilog_nb.Text = "P6\NB\Audit\"
                       ' The cells follow the table's column order; the first is left DBNull.
                       ' After Save, the row has seq_no 1, doc_type VSL and active_status Y, so
                       ' Save filled them.
                       TypeGridRow(frm.DG_Detail_nb, DBNull.Value, "CUSREP", "P6 NB CUSREP", "NB61", 5, DBNull.Value, DBNull.Value)
                       frm.btn_save_nb.PerformClick()
                       frm.Close()
                   End Sub)
            Assert.Equal({"P6\NB\Send\*.xml", "P6XMLNB", "P6NB", "F", "P6\NB\Audit\"}, Values("select sent_path, xml_userid, shipagent_code, AudiFg, auditlog_path from backup_gateway where gateway = 'NETBAY'"))
            Assert.Equal({"1", "VSL", "Y", "5"}, Values("select seq_no, doc_type, active_status, running from running_nb where mailbox = 'NB61'"))
            Assert.Equal("P6 NB ROAD", Values("select shipagent_address from profile")(0))

            ' Set Default.
            frm = OpenOnTab(Of Profileconfig)(App.Main.ProfileSettingToolStripMenuItem, 1)
            ' btNB is NETBAY's Set Default. CAT's flag drops to 0 and NETBAY's rises to 1.
            UI.Run(Sub() frm.btNB.PerformClick())
            Assert.Equal({"0", "1"}, {Values("select flag_default from backup_gateway where gateway = 'CAT'")(0), Values("select flag_default from backup_gateway where gateway = 'NETBAY'")(0)})
            Assert.Equal({"P6\NB\Send\*.xml", "F", "P6\NB\Audit\"}, Values("select sent_path, AudiFg, auditlog_path from xml_doc_path"))
            ' Set Default copies NETBAY's running row into reference_no: its mailbox becomes the
            ' prefix, and its running number and doc type come with it.
            Assert.Equal({"NB61", "5", "VSL"}, Values("select prefix, running, doc_type from reference_no where doc_code = 'CUSREP' and active_status = 'Y'"))
            Assert.Equal({"P6XMLNB", "0105500000072", "P6NB"}, Values("select xml_user_id, company_tax_no, shipagent_code from profile"))
            ' Delete, then Save removes the row.
            frm = OpenOnTab(Of Profileconfig)(App.Main.ProfileSettingToolStripMenuItem, 1)
            UI.Run(Sub()
                       ' Makes the NB61 row current (mailbox is column 3) so Delete acts on that
                       ' row.
                       frm.DG_Detail_nb.CurrentCell = GridRow(frm.DG_Detail_nb, 3, "NB61").Cells(1)
                       frm.btn_del_nb.PerformClick()
                       frm.btn_save_nb.PerformClick()
                       frm.Close()
                   End Sub)
            Assert.Equal(0, App.Query("select * from running_nb where mailbox = 'NB61'").Rows.Count)

            ' Tab index 2 is TRADESIAM. Save and Set Default run one after the other on the same
            ' form.
            frm = OpenOnTab(Of Profileconfig)(App.Main.ProfileSettingToolStripMenuItem, 2)
            UI.Run(Sub()
                       frm.txt_userid_ts.Text = "P6XMLTS" : frm.txt_pathsend_ts.Text = "P6\TS\Send\*.xml" : frm.txt_address_ts.Text = "P6 TS ROAD"
                       frm.rbAudiDB_ts.Checked = True : frm.txServer_ts.Text = "P6TSSRV"
                       frm.btn_save_ts.PerformClick()
                       frm.btTS.PerformClick()
                       frm.Close()
                   End Sub)
            Assert.Equal({"P6\TS\Send\*.xml", "D", "P6TSSRV", "1"}, Values("select sent_path, AudiFg, AudiServer, flag_default from backup_gateway where gateway = 'TRADESIAM'"))
            Assert.Equal("0", Values("select flag_default from backup_gateway where gateway = 'NETBAY'")(0))
            Assert.Equal("P6 TS ROAD", Values("select shipagent_address from profile")(0))
            Assert.Equal({"P6\TS\Send\*.xml", "D", "P6TSSRV"}, Values("select sent_path, AudiFg, AudiServer from xml_doc_path"))
            ' The three Saves give one message each, so Set Default and Delete add no message of
            ' their own.
            Assert.Equal("Update Success | Update Success | Update Success", UI.AllMessages())
        Finally
            Restore(snap)
        End Try
    End Sub

    ''' <summary>
    ''' Applicant Profile: Save needs the applicant user ID, and the broker and applicant boxes
    ''' exclude each other. A path too long for its column is refused. The Applicant List dialog
    ''' adds and deletes applicants, and the TRADESIAM tab behaves like Profile Setting's.
    ''' </summary>
    <Fact>
    Public Sub ApplicantProfileSavesGatewaysAndBrokerApplicants()
        Dim snap = Snapshot("profile_applicant", "backup_gateway_app", "xml_doc_path_app", "running_cat_app", "running_ts_app", "reference_no_app", "tblBroker_Applicant")
        Try
            Dim frm = App.OpenFromMenu(Of Companyconfig)(App.Main.ApplicantProfileToolStripMenuItem)
            UI.ClearMessages()
            UI.Run(Sub()
                       ' Nothing is saved without the applicant user ID.
                       frm.txt_userid_app.Text = ""
                       ' With the user ID empty, Save only shows the warning that is the first
                       ' message checked below, and nothing is saved.
                       frm.btn_save.PerformClick()
                       ' The two profiles exclude each other.
                       frm.chkBroker.Checked = True
                       Assert.True(frm.gbBroker.Enabled) : Assert.False(frm.gbApplicant.Enabled) : Assert.False(frm.chkApplicant.Checked)
                       frm.chkApplicant.Checked = True
                       Assert.False(frm.gbBroker.Enabled) : Assert.True(frm.gbApplicant.Enabled) : Assert.False(frm.chkBroker.Checked)
                       frm.chkBroker.Checked = True
                       frm.txTaxno.Text = "0105500000091" : frm.txBranch.Text = "000000" : frm.txNameE.Text = "P6 APPLICANT"
                       frm.txNameT.Text = "P6 ผู้ยื่น" : frm.txAddress.Text = "1 P6 ROAD" : UI.Field(Of ComboBox)(frm, "cbCountry").Text = "TH"
                       frm.txBrokerno.Text = "0105500000092" : frm.txBrokerbranch.Text = "000001" : frm.txBrokerName.Text = "P6 BROKER"
                       frm.txt_userid_app.Text = "P6APPCAT" : frm.txt_pathsend.Text = "P6\APP\CAT\*.xml" : frm.txt_pathrecv.Text = "P6\APP\Recv\"
                       frm.btn_save.PerformClick()
                   End Sub)
            Assert.Equal("กรุณาบันทึก Applicant USER ID ก่อนทำการบันทึก | Update Success", UI.AllMessages())
            Assert.Equal({"0105500000091", "P6 APPLICANT", "0105500000092", "000001", "1"}, Values("select ApplicantTaxno, ApplicantNameEN, BrokerTaxno, BrokerBranch, brokerFlag from profile_applicant"))
            Assert.Equal({"P6\APP\CAT\*.xml", "P6APPCAT"}, Values("select sent_path, xml_user_id_appli from backup_gateway_app where gateway = 'CAT'"))
            Assert.Equal("P6\APP\CAT\*.xml", Values("select sent_path from xml_doc_path_app")(0))

            ' A TSHIP path longer than its column is refused, and the saved profile stays.
            UI.ClearMessages()
            UI.Run(Sub()
                       ' The path is 6 + 18 × 14 + 17 separators + 12 = 287 characters. The
                       ' database refuses it with the truncation error that the test then checks.
                       frm.txTSHIP.Text = "C:\P6\" & String.Join("\", Enumerable.Repeat("P6 LONG FOLDER", 18)) & "\TSHIP95.TXT"
                       frm.btn_save.PerformClick()
                   End Sub)
            Assert.StartsWith("String or binary data would be truncated.", UI.AllMessages())
            ' The profile read back is the one saved before, so the refused save changed nothing.
            Assert.Equal({"0105500000091", "P6 APPLICANT", "0105500000092", "000001", "1"}, Values("select ApplicantTaxno, ApplicantNameEN, BrokerTaxno, BrokerBranch, brokerFlag from profile_applicant"))

            ' Applicant List: two applicants of the broker added, the first deleted.
            UI.ClearMessages()
            ' The handler runs when the dialog appears. BeginInvoke queues the steps on the
            ' dialog's thread, so they run while the modal dialog is showing, and the final Close
            ' returns control to the UI.Run below.
            UI.OnDialog("FrmBrokerApplicant", Sub(f)
                                                  Dim dlg = CType(f, FrmBrokerApplicant)
                                                  dlg.BeginInvoke(New MethodInvoker(Sub()
                                                                                        For Each a In {"0105500000093", "0105500000094"}
                                                                                            dlg.btAdd.PerformClick()
                                                                                            dlg.txTaxno.Text = a : dlg.txBranch.Text = "000000" : dlg.txNameE.Text = "P6 APP " & a
                                                                                            dlg.txNameT.Text = "P6 ผู้ยื่น " & a : dlg.txAddress.Text = "2 P6 ROAD" : UI.Field(Of ComboBox)(dlg, "cbCountry").Text = "TH"
                                                                                            dlg.btSave.PerformClick()
                                                                                        Next
                                                                                        ' Single requires exactly one list entry whose
                                                                                        ' second column holds this tax number.
                                                                                        Dim item = dlg.lsBroker.Items.Cast(Of ListViewItem).Single(Function(i) i.SubItems(1).Text = "0105500000093")
                                                                                        item.Selected = True
                                                                                        ' Click is raised after selecting the entry, as a
                                                                                        ' mouse click would, before Delete is pressed.
                                                                                        Raise(dlg.lsBroker, "Click")
                                                                                        dlg.btDel.PerformClick()
                                                                                        dlg.btClose.PerformClick()
                                                                                    End Sub))
                                              End Sub)
            UI.Run(Sub() frm.Button4.PerformClick())
            ' After the dialog closes, the shared broker values hold the broker tax number and
            ' branch saved earlier.
            Assert.Equal({"0105500000092", "000001"}, {modGParam.sBroker, modGParam.sBrokerBn})
            ' Messages in order: two saves, the delete confirmation question, then the delete
            ' result.
            Assert.Equal("Update Data Successful | Update Data Successful | ต้องการลบ Applicant Tax No : 0105500000093 ใช่หรือไม่ ? [Yes/No] | Delete Completed", UI.AllMessages())
            Assert.Equal({"0105500000094"}, App.Query("select ApplicantTaxno from tblBroker_Applicant where BrokerTaxno = '0105500000092' and BrokerBranch = '000001'").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray())

            ' Close (Button1) closes the form.
            UI.Run(Sub() frm.Button1.PerformClick())
            Assert.True(UI.RunGet(Function() frm.IsDisposed))

            ' TRADESIAM: a new running-number row gets its defaults; Set Default makes TRADESIAM the
            ' default gateway; Delete then Save removes the row.
            frm = OpenOnTab(Of Companyconfig)(App.Main.ApplicantProfileToolStripMenuItem, 2)
            UI.Run(Sub()
                       frm.txt_userid_ts_app.Text = "P6APPTS" : frm.txt_pathsend_ts.Text = "P6\APP\TS\*.xml"
                       ' A TSHIP running row typed into the TRADESIAM grid. Save gives it seq_no
                       ' 1, doc_type TSH and active_status Y.
                       TypeGridRow(frm.DG_Detail_ts, DBNull.Value, "TSHIP", "P6 TS TSHIP", "TS61", 7, DBNull.Value, DBNull.Value)
                       frm.btn_save_ts.PerformClick()
                       frm.Close()
                   End Sub)
            Assert.Equal({"1", "TSH", "Y"}, Values("select seq_no, doc_type, active_status from running_ts_app where mailbox = 'TS61'"))
            Assert.Equal("P6APPTS", Values("select xml_user_id_appli from backup_gateway_app where gateway = 'TRADESIAM'")(0))
            frm = OpenOnTab(Of Companyconfig)(App.Main.ApplicantProfileToolStripMenuItem, 2)
            UI.Run(Sub()
                       frm.btTS.PerformClick()
                       frm.Close()
                   End Sub)
            Assert.Equal({"0", "1"}, {Values("select flag_default from backup_gateway_app where gateway = 'CAT'")(0), Values("select flag_default from backup_gateway_app where gateway = 'TRADESIAM'")(0)})
            Assert.Equal("P6\APP\TS\*.xml", Values("select sent_path from xml_doc_path_app")(0))
            Assert.Equal("P6APPTS", Values("select xml_user_id_appli from profile_applicant")(0))
            ' Exactly one active TSHIP reference row exists, and it now belongs to TRADESIAM.
            Assert.Equal({"TRADESIAM"}, App.Query("select gateway from reference_no_app where doc_code = 'TSHIP' and active_status = 'Y'").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString.Trim).ToArray())
            frm = OpenOnTab(Of Companyconfig)(App.Main.ApplicantProfileToolStripMenuItem, 2)
            UI.Run(Sub()
                       ' Picks the TS61 row by its mailbox in column 3, so Delete removes it
                       ' before Save.
                       frm.DG_Detail_ts.CurrentCell = GridRow(frm.DG_Detail_ts, 3, "TS61").Cells(1)
                       frm.btn_del_ts.PerformClick()
                       frm.btn_save_ts.PerformClick()
                       frm.Close()
                   End Sub)
            Assert.Equal(0, App.Query("select * from running_ts_app where mailbox = 'TS61'").Rows.Count)
        Finally
            Restore(snap)
        End Try
    End Sub

    ' The NETBAY grid, on a tab not shown when the form opens: its first shown column is doc_code; a
    ' new row left with Escape is not saved, a row typed is; after Save's message a click gives the
    ' grid the keyboard again.
    <Fact>
    Public Sub ApplicantProfileNetbayGridTakesTypedRows()
        ' NETBAY tab of Applicant Profile: a new grid row left with Escape must not be saved, a
        ' fully typed row must be, and a click after Save's message must give the grid focus.
        Dim snap = Snapshot("profile_applicant", "backup_gateway_app", "xml_doc_path_app", "running_nb_app")
        Try
            Dim frm = OpenOnTab(Of Companyconfig)(App.Main.ApplicantProfileToolStripMenuItem, 1)
            Dim g = frm.DG_Detail_nb
            ' DataPropertyName of the first visible column, in display collection order.
            Assert.Equal("doc_code", UI.RunGet(Function() g.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.Visible).DataPropertyName))
            ' Starts editing column 1 of the new row, types P24, then calls the grid's non-public
            ' ProcessDialogKey with Escape through reflection, as the Escape key would. This
            ' cancels the edit so no row is left behind. The final assertion checks that no row
            ' with a null doc_code was saved.
            Dim leaveNewRow = Sub()
                                  g.CurrentCell = g.Rows(g.NewRowIndex).Cells(1)
                                  g.BeginEdit(True)
                                  g.EditingControl.Text = "P24"
                                  GetType(DataGridView).GetMethod("ProcessDialogKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, New Object() {Keys.Escape})
                              End Sub
            UI.ClearMessages()
            UI.Run(Sub()
                       frm.txt_userid_nb_app.Text = "P24NB"
                       leaveNewRow()
                   End Sub)
            ' Screen area of column 1 in row 0, clipped to the visible part. The clicks land 5
            ' pixels inside it.
            Dim r = UI.RunGet(Function() g.GetCellDisplayRectangle(1, 0, True))
            FocusTests.ClickAt(g, r.X + 5, r.Y + 5)
            UI.Run(Sub()
                       ' Typing into the new row turns it into a real row, so the later cells use
                       ' CurrentCell.RowIndex rather than the new-row index.
                       GridEntryTests.TypeCell(g, g.NewRowIndex, 1, "CUSREP")
                       GridEntryTests.TypeCell(g, g.CurrentCell.RowIndex, 3, "NB24")
                       GridEntryTests.TypeCell(g, g.CurrentCell.RowIndex, 4, "5")
                       frm.btn_save_nb.PerformClick()
                   End Sub)
            ' After Save's message, this click must bring the keyboard focus back into the grid;
            ' ContainsFocus checks it.
            FocusTests.ClickAt(g, r.X + 5, r.Y + 5)
            Assert.True(UI.RunGet(Function() g.ContainsFocus))
            UI.Run(Sub()
                       leaveNewRow()
                       frm.btn_save_nb.PerformClick()
                       frm.Close()
                   End Sub)
            ' Two saves, two messages. The row left with Escape produced no error message of its
            ' own.
            Assert.Equal("Update Success | Update Success", UI.AllMessages())
            Assert.Equal({"1", "CUSREP", "5"}, Values("select seq_no, doc_code, running from running_nb_app where mailbox = 'NB24'"))
            Assert.Equal(0, App.Query("select * from running_nb_app where doc_code is null").Rows.Count)
        Finally
            Restore(snap)
        End Try
    End Sub

    ' The NETBAY tab's Close closes the form.
    <Fact>
    Public Sub ApplicantProfileNetbayCloseClosesTheForm()
        ' No Snapshot is taken here, so the application is started directly.
        App.Start()
        Dim frm = App.OpenFromMenu(Of Companyconfig)(App.Main.ApplicantProfileToolStripMenuItem)
        UI.Run(Sub()
                   ' Selects the NETBAY tab by page object, then clicks that tab's Close; the form
                   ' must be disposed afterwards.
                   frm.TabControl1.SelectedTab = frm.TabPage2
                   frm.btn_close_nb.PerformClick()
               End Sub)
        Assert.True(UI.RunGet(Function() frm.IsDisposed))
    End Sub
End Class
