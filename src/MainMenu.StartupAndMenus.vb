' Reads connection and company settings from an INI file, then runs the startup of this MDI main
' window and opens child forms from its menus. On load the INI is parsed, a modal company dialog
' runs, and the app exits unless sFlaglog is set. It then brings tables and paths up to date,
' shows menu items by login role and company code, and opens a main screen. Each menu handler
' shown calls CloseAllChildForm before showing its form, so one child replaces another. The
' doServer, doDB, doUser, doPassword and doCompany values set here are shared, and SqlConn is
' opened and closed around each database step.
Imports System.Data.SqlClient
Partial Public Class MainMenu
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Parses the file named by DOINI one line at a time into the shared settings. Keys are matched
    ''' case-insensitively and unknown keys are ignored. A repeated key keeps the value from its
    ''' last line.
    ''' </summary>
    Public Sub get_INIfile()
        Dim freehandle As Short
        Dim textline, KeepOption As String

        ' With no INI file, doCompany is cleared and End stops the whole process at once, so no
        ' later startup step runs.
        If System.IO.File.Exists(DOINI) Then
            freehandle = FreeFile() ' Obtain next free handle
            FileOpen(freehandle, DOINI, OpenMode.Input, OpenAccess.Read) ' Open file as read

            Do While Not EOF(freehandle) ' Loop until end of file
                textline = LineInput(freehandle) ' Get one line
                ' Blank or whitespace-only lines are skipped.
                If Len(Trim(textline)) > 0 Then
                    ' The first "=" must be at position 2 or later, so a line such as "=abc" gets
                    ' an empty key and matches nothing.
                    If InStr(1, Trim(textline), "=") >= 2 Then
                        ' The key is the trimmed text before the first "="; for "  Server = local
                        ' " the trimmed line is "Server = local", "=" is at 8, and the key is
                        ' "Server".
                        KeepOption = Trim(Mid(Trim(textline), 1, InStr(1, Trim(textline), "=") - 1))
                    Else
                        KeepOption = ""
                    End If

                    If StrComp(UCase(KeepOption), "SERVER") = 0 Then
                        ' The value is everything after the first "=", trimmed. For "Server =
                        ' local", Mid starts at 9 and takes 14 - 8 = 6 characters, giving "local".
                        ' A later "=" stays in the value, so "PW=a=b" yields "a=b".
                        doServer = Trim(Mid(Trim(textline), InStr(1, Trim(textline), "=") + 1, Len(Trim(textline)) - InStr(1, Trim(textline), "=")))
                        ' StrComp uses the module's compare mode, which is case-sensitive under
                        ' the default binary setting. A matching value becomes "(local)".
                        If StrComp(doServer, "local") = 0 Then
                            doServer = "(" & doServer & ")"
                        End If
                    ElseIf StrComp(UCase(KeepOption), "DB") = 0 Then
                        doDB = Trim(Mid(Trim(textline), InStr(1, Trim(textline), "=") + 1, Len(Trim(textline)) - InStr(1, Trim(textline), "=")))
                    ElseIf StrComp(UCase(KeepOption), "USER") = 0 Then
                        doUser = Trim(Mid(Trim(textline), InStr(1, Trim(textline), "=") + 1, Len(Trim(textline)) - InStr(1, Trim(textline), "=")))
                    ElseIf StrComp(UCase(KeepOption), "PW") = 0 Then
                        doPassword = Trim(Mid(Trim(textline), InStr(1, Trim(textline), "=") + 1, Len(Trim(textline)) - InStr(1, Trim(textline), "=")))
                    ElseIf StrComp(UCase(KeepOption), "COMPANY") = 0 Then
                        doCompany = Trim(Mid(Trim(textline), InStr(1, Trim(textline), "=") + 1, Len(Trim(textline)) - InStr(1, Trim(textline), "=")))
                    End If

                End If

            Loop
            FileClose(freehandle) ' Close file

        Else
            doCompany = ""
            End
        End If

    End Sub

    ''' <summary>
    ''' Copies the path and gateway settings of each default row in backup_gateway and
    ''' backup_gateway_app into xml_doc_path and xml_doc_path_app.
    ''' </summary>
    Private Sub UpdateProfile()

        Dim gateway As String = ""

        Dim strSql As String = ""
        Dim strUpdate As String = ""
        Dim dr As DataRow
        Dim ds As DataSet = New DataSet
        Dim dt As DataTable = New DataTable


        SqlConn = Conn.OpenConnection(StrConn)

        strSql = "Select * from backup_gateway where flag_default = '1'"
        ds = Conn.SelectDataset(strSql, "backup_gateway", SqlConn)
        dt = ds.Tables("backup_gateway")
        For Each dr In dt.Rows
            ' The UPDATE has no WHERE, so it overwrites every row of xml_doc_path. With several
            ' default rows, the last one read wins. Single quotes are doubled to keep each value
            ' inside its SQL literal. The source column send_receive_xml feeds target column
            ' send_received_xml.
            strUpdate = "Update xml_doc_path Set  sent_path = '" & dr("sent_path").ToString.Replace("'", "''") & "', receive_path = '" & dr("receive_path").ToString.Replace("'", "''") & "', send_received_xml = '" & dr("send_receive_xml").ToString.Replace("'", "''") & "', path_receive_text_file = '" & dr("path_receive_text_file").ToString.Replace("'", "''") & "', auditlog_path = '" & dr("auditlog_path").ToString.Replace("'", "''") & "', gateway = '" & dr("gateway").ToString.Replace("'", "''") & "'"
            Conn.Update_Insert_Delete_Data(strUpdate, SqlConn)
        Next

        ' Same copy for the _app pair of tables, reusing the connection opened above.
        strSql = "Select * from backup_gateway_app where flag_default = '1'"
        ds = Conn.SelectDataset(strSql, "backup_gateway_app", SqlConn)
        dt = ds.Tables("backup_gateway_app")
        For Each dr In dt.Rows
            strUpdate = "Update xml_doc_path_app Set  sent_path = '" & dr("sent_path").ToString.Replace("'", "''") & "', receive_path = '" & dr("receive_path").ToString.Replace("'", "''") & "', send_received_xml = '" & dr("send_receive_xml").ToString.Replace("'", "''") & "', path_receive_text_file = '" & dr("path_receive_text_file").ToString.Replace("'", "''") & "', auditlog_path = '" & dr("auditlog_path").ToString.Replace("'", "''") & "', gateway = '" & dr("gateway").ToString.Replace("'", "''") & "'"
            Conn.Update_Insert_Delete_Data(strUpdate, SqlConn)
        Next

        Conn.CloseConnection(SqlConn)

    End Sub

    Private Sub ExitToolsStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click

        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes every current MDI child. Each menu handler calls this before showing its own form.
    ''' </summary>
    Sub CloseAllChildForm()
        Dim childForm As Form
        For Each childForm In Me.MdiChildren
            childForm.Close()
        Next
    End Sub
    Private Sub SendReceiveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SendReceiveToolStripMenuItem.Click
        Dim SendReceive As New SendReceive
        Try
            CloseAllChildForm()
            SendReceive.MdiParent = Me
            SendReceive.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try

    End Sub
    Private Sub VesselScheduleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VesselScheduleToolStripMenuItem.Click

        Dim frmVessel As New frmVessel
        Try
            ' Clears the shared sReferenceNo before the vessel form opens, so that form starts
            ' with no reference number.
            sReferenceNo = ""
            CloseAllChildForm()
            frmVessel.MdiParent = Me
            frmVessel.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try

    End Sub

    Private Sub CountryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CountryToolStripMenuItem.Click

        Dim Master_country As New Master_country
        Try
            CloseAllChildForm()

            Master_country.MdiParent = Me
            Master_country.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try

    End Sub
    Private Sub UnitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnitToolStripMenuItem.Click

        Dim Master_Unit As New Master_Unit
        Try
            CloseAllChildForm()

            Master_Unit.MdiParent = Me
            Master_Unit.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try

    End Sub
    Private Sub ProcessingIndicatorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProcessingIndicatorToolStripMenuItem.Click

        Dim Master_ProIndi As New Master_ProcessingIndicator
        Try
            CloseAllChildForm()

            Master_ProIndi.MdiParent = Me
            Master_ProIndi.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try

    End Sub

    Private Sub MessageFunctionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MessageFunctionToolStripMenuItem.Click

        Dim Master_MsgFunc As New Master_MessageFunction
        Try
            CloseAllChildForm()

            Master_MsgFunc.MdiParent = Me
            Master_MsgFunc.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try

    End Sub

    Private Sub ModeOfTransportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ProfileSettingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProfileSettingToolStripMenuItem.Click

        Dim profilecon As New Profileconfig

        Try
            CloseAllChildForm()
            profilecon.MdiParent = Me
            profilecon.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Startup order matters. The INI must be read before the company dialog, and the dialog must
    ''' set sFlaglog before any database work.
    ''' </summary>
    Private Sub MainMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        get_INIfile()

        ' ShowDialog blocks until the company dialog closes. That dialog is expected to fill
        ' sFlaglog, sName, sServer, sDB and sLoginRole, which this method then reads.
        Select_company.ShowDialog()

        ' Application.Exit alone does not stop this method, so the Return keeps the rest of the
        ' load from running.
        If Not sFlaglog Then
            Application.Exit()
            Return
        Else
            Me.Text = "ZenneLin V." & "1.0.0.43" & " By Company = " & sName & " ; " & "Server = " & sServer & " ; " & "Database = " & sDB
        End If

        ' The role check is case-insensitive because of UCase, so "admin" also reveals the admin
        ' menu items.
        If UCase(sLoginRole) = "ADMIN" Then
            ToolStripMenuItem1.Visible = True
            UserManagementToolStripMenuItem.Visible = True
        End If

        Dim sSql As String

        sSql = " Select * from profile "

        SqlConn = Conn.OpenConnection(StrConn)
        ds = Conn.SelectDataset(sSql, "Type", SqlConn)
        dt = ds.Tables("Type")

        Dim filename As String = ""
        Dim CARoom As String = ""

        ' Only the last profile row's values survive the loop. With no rows, filename and CARoom
        ' stay "".
        For Each dr In dt.Rows
            filename = dr("cusrep_xml_file").ToString
            CARoom = dr("CARoom").ToString
        Next

        Conn.CloseConnection(SqlConn)

        ' Strips the file name from the stored file path to leave its folder, which is created
        ' below if missing.
        filename = filename.Replace("CUSREP95.TXT", "")

        If Not System.IO.Directory.Exists(filename) Then
            ' If not, create the folder
            MkDir(filename)
        End If


        If Not System.IO.Directory.Exists(sPathXML) Then
            ' If not, create the folder
            MkDir(sPathXML)
        End If

        ' Runs the schema and data update steps in a fixed order on every start. UpdateProfile
        ' refreshes the path tables from their backup defaults.
        AlterField()
        UpdateProfile()

        UpdateMasterData()

        ' The trimmed CARoom value is compared exactly. Any value other than "Update19", including
        ' an empty one, runs UpdateStructure19 again.
        If Not Trim(CARoom) = "Update19" Then
            UpdateStructure19()
        End If

        Dim strSqlAlter As String

        ' Runs on every start. When the column already exists the ALTER fails, and the empty Catch
        ' ignores that. Finally still closes the connection.
        Try
            SqlConn = Conn.OpenConnection(StrConn)
            strSqlAlter = "Alter Table hman_bl_edi Add container_opt_branch varchar(6)"
            Conn.Update_Insert_Delete_Data(strSqlAlter, SqlConn)
        Catch ex As Exception

        Finally
            Conn.CloseConnection(SqlConn)
        End Try

        ' An empty doCompany hides both the Convert and Report menus. A non-empty one shows Report
        ' for every company.
        If doCompany <> "" Then

            ReportToolStripMenuItem.Visible = True


            ' Only these three company codes see the Convert menu and the two related items. Every
            ' other non-empty code has them hidden.
            If doCompany = "MCC" OrElse doCompany = "MAE" OrElse doCompany = "SUM" Then
                ConvertToolStripMenuItem.Visible = True
                ใบลากตToolStripMenuItem.Visible = True
                ใบลากตContainerToolStripMenuItem.Visible = True

            Else
                ConvertToolStripMenuItem.Visible = False
                ใบลากตToolStripMenuItem.Visible = False
                ใบลากตContainerToolStripMenuItem.Visible = False

            End If

        Else
            ConvertToolStripMenuItem.Visible = False
            ReportToolStripMenuItem.Visible = False

        End If


        ' The main screen is the first child form. CloseAllChildForm runs first, as in the menu
        ' handlers.
        Dim mainscreen = New mainscreen
        Try
            CloseAllChildForm()

            mainscreen.MdiParent = Me
            mainscreen.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try

    End Sub

    Private Sub ShipperConsigneeNotifyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShipperConsigneeNotifyToolStripMenuItem.Click

        Dim Customer As New Master_Customer
        Try
            CloseAllChildForm()

            Customer.MdiParent = Me
            Customer.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try

    End Sub

    Private Sub CallsignToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CallsignToolStripMenuItem.Click
        Dim Callsign As New Master_callsign
        Try
            CloseAllChildForm()

            Callsign.MdiParent = Me
            Callsign.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try

    End Sub

    Private Sub ShipAgentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShipAgentToolStripMenuItem.Click

        Dim shipagent As New Master_Shipagent
        Try
            CloseAllChildForm()

            shipagent.MdiParent = Me
            shipagent.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try

    End Sub

    Private Sub UpdateDatabaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateDatabaseToolStripMenuItem.Click

        Dim updateversion As New FrmUpdateVersion

        Try
            CloseAllChildForm()
            updateversion.MdiParent = Me
            updateversion.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try

    End Sub
    ''' <summary>
    ''' This handler has no Handles clause, so it runs only if wired up elsewhere. It follows the
    ''' same close-then-show pattern.
    ''' </summary>
    Private Sub ShedNoPortOfLodgementToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim shedno As New Master_Shedno
        Try
            CloseAllChildForm()

            shedno.MdiParent = Me
            shedno.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try

    End Sub
    Private Sub TrackingSendReceiveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackingSendReceiveToolStripMenuItem.Click
        Dim tracking As New tracking
        Try
            CloseAllChildForm()
            tracking.MdiParent = Me
            tracking.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try

    End Sub


    ''' <summary>
    ''' The View menu opens the import form in place of whatever child is open.
    ''' </summary>
    Private Sub ViewMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewMenu.Click

        Dim form As New frmImportData
        Try
            CloseAllChildForm()
            form.MdiParent = Me
            form.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try


    End Sub

    ''' <summary>
    ''' Opens the ISO type master form as the only MDI child, the same way as the other master-data
    ''' menus.
    ''' </summary>
    Private Sub ISOTypeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ISOTypeToolStripMenuItem.Click
        Dim master_iso As New Master_ISOType

        Try
            CloseAllChildForm()
            master_iso.MdiParent = Me
            master_iso.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try


    End Sub


End Class
