Imports Xunit
Imports ZenneLin

' Job 1: the start, from MainMenu through the login to mainscreen.
Public Class StartTests
    <Fact>
    Public Sub LoginOpensMainscreen()
        App.Start()
        Dim title = UI.RunGet(Function() App.Main.Text)
        Assert.Equal("ZenneLin V.1.0.0.43 By Company = ZenneLin ; Server = " & modGParam.sServer & " ; Database = ZenneLin", title)
        Assert.True(App.ChildrenAtStart.Any(Function(f) TypeOf f Is mainscreen))
        Assert.Equal("Administrator", modGParam.sLoginUser)
        Assert.Equal("admin", modGParam.sLoginRole)
        ' DOReport.ini has no COMPANY, so Report and Convert are hidden.
        Assert.False(UI.RunGet(Function() App.Main.ReportToolStripMenuItem.Available))
        Assert.False(UI.RunGet(Function() App.Main.ConvertToolStripMenuItem.Available))
    End Sub

    ' The start's schema and master-data steps on the new database.
    <Fact>
    Public Sub StartStepsBuildTheNewDatabase()
        App.Start()
        Assert.Equal("Update19", App.Query("select CARoom from profile").Rows(0)(0).ToString.Trim)
        Dim departs = App.Query("select DepartID from department").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString.Trim).ToList()
        For Each d In {"TCD", "BKK", "LCB", "MD", "OPS"}
            Assert.Contains(d, departs)
        Next
        ' Tables and columns AlterField creates.
        Assert.True(App.Query("select TaxNo, FULLNAME, ExportFlg from tblPrivatePort").Rows.Count > 0, "tblPrivatePort seed row")
        Assert.NotNull(App.Query("select ApplicantTaxno, brokerFlag, tship_xml_file from profile_applicant"))
        Assert.NotNull(App.Query("select BrokerTaxno, ApplicantTaxno from tblBroker_Applicant"))
        Assert.NotNull(App.Query("select DocType, RefNo, FieldNameEdit from tblLogEditField"))
        Assert.NotNull(App.Query("select AudiFg, auditlog_path from xml_doc_path"))
        Assert.NotNull(App.Query("select container_opt_branch from hman_bl_edi"))
        Assert.True(App.Query("select * from running_cat where doc_code = 'RMMAN'").Rows.Count > 0, "running_cat RMMAN row")
        ' The RMMAN reference prefix is the CAT gateway's mailbox, as for the other documents.
        Assert.Equal(App.Query("select mailbox from backup_gateway where gateway = 'CAT'").Rows(0)(0).ToString.Trim, App.Query("select prefix from reference_no where doc_code = 'RMMAN'").Rows(0)(0).ToString.Trim)
        ' UpdateProfile copied the default gateway into xml_doc_path.
        Dim gw = App.Query("select sent_path, auditlog_path from backup_gateway where flag_default = '1'").Rows(0)
        Dim doc = App.Query("select sent_path, auditlog_path from xml_doc_path").Rows(0)
        Assert.Equal({gw(0).ToString, gw(1).ToString}, {doc(0).ToString, doc(1).ToString})
        ' The folder of profile.cusrep_xml_file, made beside the working folder.
        Assert.True(IO.Directory.Exists(App.Query("select cusrep_xml_file from profile").Rows(0)(0).ToString.Replace("CUSREP95.TXT", "")), "profile folder")
    End Sub

    ' Select_company refuses a missing company, an empty user or password and a wrong password with
    ' the code's messages and stays open; Cancel closes it with the login flag cleared.
    <Fact>
    Public Sub LoginRefusalsKeepTheDialogOpen()
        App.Start()
        UI.ClearMessages()
        Dim stillOpen As New List(Of Boolean)
        ' The clicks are posted to the dialog's own loop, so the message boxes they raise are answered.
        UI.OnDialog("Select_company", Sub(f)
                                          Dim dlg = CType(f, Select_company)
                                          dlg.BeginInvoke(New MethodInvoker(Sub()
                                                                                dlg.btOk.PerformClick()
                                                                                stillOpen.Add(dlg.Visible)
                                                                                App.Pick(dlg.cbCompany, 0)
                                                                                dlg.txUser.Text = "admin" : dlg.txPassword.Text = ""
                                                                                dlg.btOk.PerformClick()
                                                                                stillOpen.Add(dlg.Visible)
                                                                                dlg.txPassword.Text = "wrongpw"
                                                                                dlg.btOk.PerformClick()
                                                                                stillOpen.Add(dlg.Visible)
                                                                                dlg.btCancel.PerformClick()
                                                                            End Sub))
                                      End Sub)
        Dim flag = UI.RunGet(Function()
                                 Using d As New Select_company
                                     d.ShowDialog()
                                 End Using
                                 Return modGParam.sFlaglog
                             End Function)
        modGParam.sFlaglog = True
        Assert.Equal({True, True, True}, stillOpen.ToArray())
        Assert.False(flag)
        Assert.Equal({"กรุณาเลือก Company ก่อน Login เข้าระบบ", "กรุณาป้อนค่า User ID หรือ Password ก่อน Login เข้าระบบ", "ไม่พบ User ID หรือ Password นี้ในระบบ"}, UI.Messages.ToArray())
    End Sub

    ' A Config.csv that ends with a line break, as an editor saves it, still lists its company.
    <Fact>
    Public Sub ConfigEndingWithLineBreakListsTheCompany()
        App.Start()
        Dim csv = IO.Path.Combine(UI.AppDir, "Config.csv"), text = IO.File.ReadAllText(csv)
        IO.File.WriteAllText(csv, text & vbCrLf)
        Try
            Assert.Equal(1, UI.RunGet(Function()
                                          Using d As New Select_company
                                              d.Show()
                                              Return d.cbCompany.Items.Count
                                          End Using
                                      End Function))
        Finally
            IO.File.WriteAllText(csv, text)
        End Try
    End Sub

    ' Without DOReport.ini the program ends before the login dialog.
    <Fact>
    Public Sub MissingDOReportIniEndsTheProgram()
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "zl-noini-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Try
            For Each f In IO.Directory.GetFiles(UI.AppDir)
                If Not IO.Path.GetFileName(f).Equals("DOReport.ini", StringComparison.OrdinalIgnoreCase) Then IO.File.Copy(f, IO.Path.Combine(dir, IO.Path.GetFileName(f)))
            Next
            Dim psi As New ProcessStartInfo("mono", """" & IO.Path.Combine(dir, "ZenneLin.exe") & """") With {.UseShellExecute = False, .WorkingDirectory = dir}
            Using p = Process.Start(psi)
                Dim ended = p.WaitForExit(90000)
                If Not ended Then p.Kill()
                Assert.True(ended, "ZenneLin kept running without DOReport.ini")
            End Using
        Finally
            Try
                IO.Directory.Delete(dir, True)
            Catch
            End Try
        End Try
    End Sub
End Class
