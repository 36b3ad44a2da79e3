Partial Public Class MainMenu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Gives Seq = 1..n to the rows of one Referenceno and ItemNo, in mbl_no then bl_no order. For
    ''' example, rows (mbl A, bl 2) and (mbl B, bl 1) get Seq 1 and 2. If no rows match, no update
    ''' is sent.
    ''' </summary>
    Private Sub UpdateSeqNoimp(ByVal table As String, ByVal refno As String, ByVal item As String)
        ' The select and each update build their WHERE text from the same refno and item, escaped
        ' the same way. This keeps the numbered rows within the fetched group, so change both
        ' strings together if the grouping changes.
        Dim sql As String
        ' Only the values are escaped, by doubling single quotes (O'Neil becomes O''Neil). The
        ' table name goes into the text exactly as passed.
        sql = "Select * from " & table & " where Referenceno = '" & Replace(refno, "'", "''") & "' and ItemNo = '" & Replace(item, "'", "''") & "' order by mbl_no,bl_no "

        ' The name SelBL passed here is the one looked up on the next line. If the two names
        ' differ, the lookup finds no table and the loop fails before any row is numbered.
        ds = Conn.SelectDataset(sql, "SelBL", SqlConn)
        dt = ds.Tables("SelBL")
        ' updatesql is rebuilt from scratch for every row, so nothing from a previous row's
        ' statement carries over.
        Dim updatesql As String = ""
        ' The counter starts at 0 and is raised before each use, so the first row fetched gets Seq
        ' 1. Three rows get 1, 2 and 3 in sort order.
        Dim i As Integer = 0
        ' Each row is updated by its own call. If one call throws, rows already numbered keep
        ' their new Seq, and the exception leaves this method.
        For Each dr In dt.Rows
            ' The number comes from the row's place in the sorted result, not from any value
            ' stored in it. An old Seq is replaced whatever it was, and gaps left by deleted rows
            ' close up, so rows holding 1, 4 and 7 become 1, 2 and 3.
            i += 1
            ' The row is found again by Referenceno, ItemNo, bl_no and mbl_no, with no other key.
            ' Rows that share all four all take the Seq given to the last of them.
            updatesql = "Update " & table & " Set Seq = " & i.ToString & " where Referenceno = '" & Replace(refno, "'", "''") & "' and ItemNo = '" & Replace(item, "'", "''") & "' and bl_no = '" & Replace(dr("bl_no").ToString, "'", "''") & "' and mbl_no = '" & Replace(dr("mbl_no").ToString, "'", "''") & "'"
            ' Each update is sent as soon as it is built, so the Seq column is only complete after
            ' the loop ends. With two rows sharing all four keys, the first pass writes 1 to both
            ' and the second writes 2 to both.
            Call Conn.Update_Insert_Delete_Data(updatesql, SqlConn)
        Next
    End Sub
    ''' <summary>
    ''' Same as UpdateSeqNoimp, but sorted by bl_no first. For rows (mbl A, bl 2) and (mbl B, bl 1),
    ''' this gives B/1 = 1 and A/2 = 2, the reverse of the import order. Swapping the sort keys
    ''' changes the numbering.
    ''' </summary>
    Private Sub UpdateSeqNoexp(ByVal table As String, ByVal refno As String, ByVal item As String)
        Dim sql As String
        ' Only this ORDER BY differs from UpdateSeqNoimp. The grouping by Referenceno and ItemNo
        ' and the update text are the same, so the sort order alone decides which row gets 1.
        sql = "Select * from " & table & " where Referenceno = '" & Replace(refno, "'", "''") & "' and ItemNo = '" & Replace(item, "'", "''") & "' order by bl_no,mbl_no "

        ds = Conn.SelectDataset(sql, "SelBL", SqlConn)
        dt = ds.Tables("SelBL")
        Dim updatesql As String = ""
        ' As in the import variant, numbering starts at 1 for the first row, here in bl_no order.
        Dim i As Integer = 0
        For Each dr In dt.Rows
            i += 1
            ' A NULL bl_no or mbl_no becomes an empty string through ToString, so its update
            ' compares the column with '' rather than testing for NULL.
            updatesql = "Update " & table & " Set Seq = " & i.ToString & " where Referenceno = '" & Replace(refno, "'", "''") & "' and ItemNo = '" & Replace(item, "'", "''") & "' and bl_no = '" & Replace(dr("bl_no").ToString, "'", "''") & "' and mbl_no = '" & Replace(dr("mbl_no").ToString, "'", "''") & "'"
            ' Seq is written as a bare number, not a quoted literal, because i is formatted with
            ' ToString straight into the text.
            Call Conn.Update_Insert_Delete_Data(updatesql, SqlConn)
        Next
    End Sub
    ''' <summary>
    ''' Groups by tship_dec_no instead of ItemNo. The item argument carries the tship_dec_no value.
    ''' Sorts by bl_no, then mbl_no.
    ''' </summary>
    Private Sub UpdateSeqNoimptgds(ByVal table As String, ByVal refno As String, ByVal item As String)
        Dim sql As String
        ' Rows are grouped by Referenceno and tship_dec_no here, and ItemNo plays no part. Rows
        ' with different ItemNo but the same tship_dec_no therefore share one numbering.
        sql = "Select * from " & table & " where Referenceno = '" & Replace(refno, "'", "''") & "' and tship_dec_no = '" & Replace(item, "'", "''") & "' order by bl_no,mbl_no "

        ds = Conn.SelectDataset(sql, "SelBL", SqlConn)
        dt = ds.Tables("SelBL")
        Dim updatesql As String = ""
        ' The counter is local, so every call starts again at 1 for its own tship_dec_no group.
        Dim i As Integer = 0
        For Each dr In dt.Rows
            ' With the bl_no-first order, rows (mbl A, bl 2) and (mbl B, bl 1) get B/1 = 1 and A/2
            ' = 2. That matches what UpdateSeqNoexp gives within one ItemNo.
            i += 1
            ' Matches on tship_dec_no here as well, so the update hits the same group that was
            ' selected.
            updatesql = "Update " & table & " Set Seq = " & i.ToString & " where Referenceno = '" & Replace(refno, "'", "''") & "' and tship_dec_no = '" & Replace(item, "'", "''") & "' and bl_no = '" & Replace(dr("bl_no").ToString, "'", "''") & "' and mbl_no = '" & Replace(dr("mbl_no").ToString, "'", "''") & "'"
            Call Conn.Update_Insert_Delete_Data(updatesql, SqlConn)
        Next
    End Sub
    ''' <summary>
    ''' Transshipment variant that sorts by mbl_no, then bl_no. This is the opposite key order from
    ''' UpdateSeqNoimptgds.
    ''' </summary>
    Private Sub UpdateSeqNoexptgds(ByVal table As String, ByVal refno As String, ByVal item As String)
        Dim sql As String
        ' Sorting by mbl_no first matches UpdateSeqNoimp, so rows (mbl A, bl 2) and (mbl B, bl 1)
        ' get A/2 = 1 and B/1 = 2 within one tship_dec_no.
        sql = "Select * from " & table & " where Referenceno = '" & Replace(refno, "'", "''") & "' and tship_dec_no = '" & Replace(item, "'", "''") & "' order by mbl_no,bl_no "

        ds = Conn.SelectDataset(sql, "SelBL", SqlConn)
        dt = ds.Tables("SelBL")
        Dim updatesql As String = ""
        Dim i As Integer = 0
        ' An empty group gives no loop passes, so no update is sent and existing Seq values stay
        ' as they were.
        For Each dr In dt.Rows
            i += 1
            updatesql = "Update " & table & " Set Seq = " & i.ToString & " where Referenceno = '" & Replace(refno, "'", "''") & "' and tship_dec_no = '" & Replace(item, "'", "''") & "' and bl_no = '" & Replace(dr("bl_no").ToString, "'", "''") & "' and mbl_no = '" & Replace(dr("mbl_no").ToString, "'", "''") & "'"
            ' The same connection carries the select and every update, so SqlConn has to be open
            ' before this method is called.
            Call Conn.Update_Insert_Delete_Data(updatesql, SqlConn)
        Next

    End Sub
    ''' <summary>
    ''' Opens the message error schema screen. Like the other menu handlers, it drops any open child
    ''' and shows a fresh instance.
    ''' </summary>
    Private Sub MessageErrorSchemaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MessageErrorSchemaToolStripMenuItem.Click
        ' The form is constructed outside the Try, so an exception from its constructor is not
        ' caught here. The same holds for every menu handler below.
        Dim child As New Track_ErrSchema
        Try
            ' Closing the other children first keeps only one child window open in the MDI frame.
            CloseAllChildForm()
            ' MdiParent is set before Show so the form opens inside this frame instead of as a
            ' separate top-level window.
            child.MdiParent = Me

            ' Show does not wait for the form to close, so the handler returns at once and the
            ' screen runs on its own.
            child.Show()

        Catch ex As Exception
            ' An error from closing the other children or from showing the form lands here and is
            ' only reported as a message. The new form then stays unshown.
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub DOToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DOToolStripMenuItem.Click
        Dim child As New Frm_DOReport
        Try
            CloseAllChildForm()
            child.MdiParent = Me

            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' MainMenu_Load opens the same main screen last, so this item brings it back after another
    ''' screen has replaced it.
    ''' </summary>
    Private Sub MainScreenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainScreenToolStripMenuItem.Click
        Dim child As New mainscreen
        Try
            CloseAllChildForm()
            child.MdiParent = Me

            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' MainMenu_Load makes this item visible only when the login role is ADMIN. The handler itself
    ''' does no role check.
    ''' </summary>
    Private Sub UserManagementToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserManagementToolStripMenuItem.Click
        Dim child As New FrmUser
        Try
            CloseAllChildForm()
            child.MdiParent = Me

            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' This item and the next one are shown only for the company codes MCC, MAE and SUM, as set in
    ''' MainMenu_Load.
    ''' </summary>
    Private Sub ใบลากตToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ใบลากตToolStripMenuItem.Click
        Dim child As New Frm_OpenReport
        Try
            CloseAllChildForm()
            child.MdiParent = Me

            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub ใบลากตContainerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ใบลากตContainerToolStripMenuItem.Click
        Dim child As New Frm_TranshipReport
        Try
            CloseAllChildForm()
            child.MdiParent = Me

            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Convert is visible for the same three company codes and hidden for every other code,
    ''' including an empty one.
    ''' </summary>
    Private Sub ConvertToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConvertToolStripMenuItem.Click
        Dim child As New Master_ConvertContainerType
        Try
            CloseAllChildForm()
            child.MdiParent = Me

            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub LogEditDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogEditDataToolStripMenuItem.Click
        ' The edit log screen opens without any filter set here, so whatever it shows comes from
        ' its own start-up.
        Dim child As New LogEdittracking
        Try
            CloseAllChildForm()
            child.MdiParent = Me

            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub ท่าเรือเอกชนToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ท่าเรือเอกชนToolStripMenuItem.Click
        Dim child As New Master_PrivatePort
        Try


            CloseAllChildForm()
            child.MdiParent = Me

            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub VesselScheduleToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VesselScheduleToolStripMenuItem1.Click
        ' "23" is set before this form is created and shown. Every handler for frmCusrep,
        ' frmSOAMAN, frmCLIS, frmMMAN and the first frmCancel item uses it.
        sProcessing = "23"
        Dim child As New frmCusrep
        Try
            CloseAllChildForm()
            child.MdiParent = Me
            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Nothing here resets sProcessing after the screen opens. It keeps 23 until another manifest
    ''' item sets 22.
    ''' </summary>
    Private Sub ShipAgentOperatorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShipAgentOperatorToolStripMenuItem.Click
        sProcessing = "23"
        Dim child As New frmSOAMAN
        Try
            CloseAllChildForm()
            child.MdiParent = Me
            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Like the two handlers above, this sets sProcessing to 23 before the container list form is
    ''' created.
    ''' </summary>
    Private Sub ContainerListToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContainerListToolStripMenuItem1.Click
        sProcessing = "23"
        Dim child As New frmCLIS
        Try
            CloseAllChildForm()
            child.MdiParent = Me
            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub MasterSeaCargoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MasterSeaCargoToolStripMenuItem.Click
        sProcessing = "23"
        Dim child As New frmMMAN
        Try
            CloseAllChildForm()
            child.MdiParent = Me
            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub CancelManifestToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelManifestToolStripMenuItem1.Click
        sProcessing = "23"
        Dim child As New frmCancel
        Try
            CloseAllChildForm()
            child.MdiParent = Me
            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' This group mirrors the 23 group item for item, with an _ex form in place of each plain one
    ''' except the cancel screen.
    ''' </summary>
    Private Sub VesselScheduleToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VesselScheduleToolStripMenuItem2.Click
        ' The _ex screens and the second frmCancel item use "22" instead of "23".
        sProcessing = "22"
        Dim child As New frmCusrep_ex
        Try
            CloseAllChildForm()
            child.MdiParent = Me
            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub ShipAgentOperatorToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShipAgentOperatorToolStripMenuItem1.Click
        sProcessing = "22"
        Dim child As New frmSOAMAN_ex
        Try
            CloseAllChildForm()
            child.MdiParent = Me
            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Set before the New, so the container list screen created next starts with sProcessing at 22.
    ''' </summary>
    Private Sub ContainerListToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContainerListToolStripMenuItem2.Click
        sProcessing = "22"
        Dim child As New frmCLIS_ex
        Try
            CloseAllChildForm()
            child.MdiParent = Me
            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub MasterSeaCargoToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MasterSeaCargoToolStripMenuItem1.Click
        sProcessing = "22"
        Dim child As New frmMMAN_ex
        Try
            CloseAllChildForm()
            child.MdiParent = Me
            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' This item and CancelManifestToolStripMenuItem1 differ only in the value set here, so
    ''' reordering these lines would change which value the new form starts with.
    ''' </summary>
    Private Sub CancelManifestToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelManifestToolStripMenuItem2.Click
        ' Both cancel items open the same frmCancel. The only difference is the sProcessing value
        ' set just before it, so that value must stay ahead of the New.
        sProcessing = "22"
        Dim child As New frmCancel
        Try
            CloseAllChildForm()
            child.MdiParent = Me
            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds every index on the two response tables when chosen from the menu. Each failure is
    ''' reported on its own.
    ''' </summary>
    Private Sub ReBuildIndexResponseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReBuildIndexResponseToolStripMenuItem.Click
        Dim sql As String
        Dim ds As New DataSet
        Dim dt As New DataTable
        ' failed stays False only if both rebuild statements return without an exception.
        Dim failed As Boolean = False
        ' This overwrites the shared SqlConn with a new connection. If opening fails, the
        ' exception leaves the method before any rebuild runs.
        SqlConn = Conn.OpenConnection(StrConn)
        ' Each rebuild has its own Try, so a failure on response_file still lets the response_msg
        ' rebuild run.
        Try
            ' FILLFACTOR = 80 leaves about 20% free space on each leaf page. SORT_IN_TEMPDB does
            ' the rebuild sort in tempdb. STATISTICS_NORECOMPUTE = ON turns off automatic
            ' statistics updates on these indexes after the rebuild.
            sql = "ALTER INDEX ALL ON response_file REBUILD WITH (FILLFACTOR = 80, SORT_IN_TEMPDB = ON,STATISTICS_NORECOMPUTE = ON) "
            ' The ALTER goes through the same call used for updates and inserts, and no row count
            ' is checked. Success means only that no exception came back.
            Call Conn.Update_Insert_Delete_Data(sql, SqlConn)
        Catch ex As Exception
            failed = True
            MessageBox.Show(ex.Message)
        End Try
        Try
            ' Both statements use the same options, so the two tables end up with the same fill
            ' factor and statistics setting.
            sql = "ALTER INDEX ALL ON response_msg REBUILD WITH (FILLFACTOR = 80, SORT_IN_TEMPDB = ON,STATISTICS_NORECOMPUTE = ON)"
            Call Conn.Update_Insert_Delete_Data(sql, SqlConn)
        Catch ex As Exception
            failed = True
            MessageBox.Show(ex.Message)
        End Try
        ' Each Catch block shows its error. The connection is closed either way, and the
        ' completion message appears only when both rebuilds worked.
        Conn.CloseConnection(SqlConn)
        ' MsgBox and MessageBox.Show both show a modal box here. The success text comes only after
        ' CloseConnection has returned.
        If Not failed Then MsgBox("Re - Build Index Response Completed")


    End Sub
    ''' <summary>
    ''' From here on the handlers do not set sProcessing, so it keeps whatever value the last
    ''' manifest item gave it.
    ''' </summary>
    Private Sub ChangeManifestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeManifestToolStripMenuItem.Click
        Dim child As New frmSHBE
        Try
            CloseAllChildForm()
            child.MdiParent = Me
            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Opening the transshipment screen closes any open manifest screen first, so the two never run
    ''' side by side.
    ''' </summary>
    Private Sub TransshipmentMessageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransshipmentMessageToolStripMenuItem.Click
        Dim child As New frmTSHIP
        Try
            CloseAllChildForm()
            child.MdiParent = Me
            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub TransToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransToolStripMenuItem.Click
        Dim child As New frmTranContainer
        Try
            CloseAllChildForm()
            child.MdiParent = Me
            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The master data screens from here down each edit one lookup table. Each click closes
    ''' whatever child is open, so unsaved input in that screen goes through its own close handling.
    ''' </summary>
    Private Sub ContainerActionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContainerActionToolStripMenuItem.Click
        Dim child As New Master_ConAction
        Try
            CloseAllChildForm()
            child.MdiParent = Me
            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub ContainerTypeToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContainerTypeToolStripMenuItem1.Click
        Dim child As New Master_ConType
        Try
            CloseAllChildForm()
            child.MdiParent = Me
            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub ContainerMaterialToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContainerMaterialToolStripMenuItem.Click
        Dim child As New Master_ConMaterail
        Try
            CloseAllChildForm()
            child.MdiParent = Me
            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub IMOClassToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IMOClassToolStripMenuItem.Click
        Dim child As New Master_IMOClass
        Try
            CloseAllChildForm()
            child.MdiParent = Me
            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub UNNoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UNNoToolStripMenuItem.Click
        Dim child As New Master_UNNo
        Try
            CloseAllChildForm()
            child.MdiParent = Me
            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The ISO port item opens Master_RTCPort, so the menu name and the form class differ here.
    ''' </summary>
    Private Sub ISOPortToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ISOPortToolStripMenuItem1.Click
        Dim child As New Master_RTCPort
        Try
            CloseAllChildForm()
            child.MdiParent = Me
            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub ShedNoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShedNoToolStripMenuItem.Click
        Dim child As New Master_Shedno
        Try
            CloseAllChildForm()
            child.MdiParent = Me
            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub CurrencyCodeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CurrencyCodeToolStripMenuItem.Click
        Dim child As New Master_CurrencyCode
        Try
            CloseAllChildForm()
            child.MdiParent = Me
            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Exchange rates and currency codes are opened by separate items, Master_Currency here and
    ''' Master_CurrencyCode above.
    ''' </summary>
    Private Sub ExchangeRateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExchangeRateToolStripMenuItem.Click
        Dim child As New Master_Currency
        Try
            CloseAllChildForm()
            child.MdiParent = Me
            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub BerthNumberToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BerthNumberToolStripMenuItem1.Click
        Dim child As New Master_BerthNumber
        Try
            CloseAllChildForm()
            child.MdiParent = Me
            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub CargoTypeToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub CargoMovementToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CargoMovementToolStripMenuItem1.Click
        Dim child As New Master_CargoMovement
        Try
            CloseAllChildForm()
            child.MdiParent = Me
            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub ModeOfTransportToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModeOfTransportToolStripMenuItem1.Click
        Dim child As New Master_TranspotMode
        Try
            CloseAllChildForm()
            child.MdiParent = Me
            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub TypeOfTransportToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TypeOfTransportToolStripMenuItem1.Click
        Dim child As New Master_TypeTramsport
        Try
            CloseAllChildForm()
            child.MdiParent = Me
            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub BankCodeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BankCodeToolStripMenuItem.Click
        Dim child As New Master_BankCode
        Try
            CloseAllChildForm()
            child.MdiParent = Me
            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' CargoTypeToolStripMenuItem, not the numbered item, is the one with a Handles clause that
    ''' opens Master_CargoType.
    ''' </summary>
    Private Sub CargoTypeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CargoTypeToolStripMenuItem.Click
        Dim child As New Master_CargoType
        Try
            CloseAllChildForm()
            child.MdiParent = Me
            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub CarTypeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CarTypeToolStripMenuItem.Click
        Dim child As New Master_CarType
        Try
            CloseAllChildForm()
            child.MdiParent = Me
            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Tariff codes and their sequence live in two separate screens, opened by this item and the
    ''' next.
    ''' </summary>
    Private Sub TariffCodeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TariffCodeToolStripMenuItem.Click
        Dim child As New Master_Tariff
        Try
            CloseAllChildForm()
            child.MdiParent = Me
            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Clicking this item while Master_SeqTariff is already open closes that instance and creates a
    ''' new one, so state held by the old form is not kept.
    ''' </summary>
    Private Sub TariffSeqToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TariffSeqToolStripMenuItem.Click
        Dim child As New Master_SeqTariff
        Try
            CloseAllChildForm()
            child.MdiParent = Me
            child.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
