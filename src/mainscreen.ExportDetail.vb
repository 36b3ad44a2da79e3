' Loads the detail rows for one reference number from one of four EDI detail tables into the
' matching list view on the main screen. Setdata_Detail opens the connection held in
' modGParam.SqlConn through Conn, queries the chosen table by reference_no into a dataset table
' named tblRDetail, clears the target list and adds one item per row. Each row's single-letter
' status codes become words, and the item's background colour follows its main status. The
' connection is closed on both the normal path and the error path.
Imports System.Data
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient

Partial Public Class mainscreen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Receives the cusrep_det_edi rows when Setdata_Detail is called with sCase "CUSREP"; each
    ''' call clears and refills it.
    ''' </summary>
    Friend WithEvents lsCUSREP As System.Windows.Forms.ListView
    ''' <summary>
    ''' Receives the mman_bl_edi rows for sCase "SAOPER", with an agent name looked up for each row
    ''' by its tax id.
    ''' </summary>
    Friend WithEvents lsSAOPER As System.Windows.Forms.ListView
    ''' <summary>
    ''' Receives the baplie_bl_edi rows for sCase "CLIS", eleven values per item and the widest of
    ''' the four lists.
    ''' </summary>
    Friend WithEvents lsCLIS As System.Windows.Forms.ListView
    ''' <summary>
    ''' Receives the hman_bl_edi rows for sCase "MMAN", the only list whose rows can be marked red
    ''' from the data.
    ''' </summary>
    Friend WithEvents lsMMAN As System.Windows.Forms.ListView

    ''' <summary>
    ''' Fills the list for sCase ("CUSREP", "SAOPER", "MMAN" or "CLIS") with the records for refNo.
    ''' Any other sCase only opens and closes the connection. Every exception is caught and its
    ''' message is shown, and a failure can leave a list partly filled.
    ''' </summary>
    Private Sub Setdata_Detail(ByVal refNo As String, ByVal sCase As String)
        Try
            ' The connection is kept in modGParam.SqlConn, not in a local, because the per-row
            ' agent lookup in the SAOPER branch and both close calls use that same connection.
            modGParam.SqlConn = Conn.OpenConnection("")

            ' These locals are reused by all four branches with a different column in each, so
            ' check the branch before changing one: VesN holds voyage for CUSREP, the agent name
            ' for SAOPER, bl_no for MMAN and container_no for CLIS.
            Dim refno2, voy, VesN, portd, adnos As String
            Dim DescF, DescB, DescL, DescM As String
            Dim CBsize, Op, AgLi, ts As String
            Dim seq, sstatus2 As String
            Dim Inout As Integer
            Dim sstatus As String
            Dim sshring, RedStatus As String

            ' Each string starts empty, so any value a branch does not set reaches the list item
            ' or a comparison as an empty string rather than Nothing.
            VesN = ""
            voy = ""
            portd = ""
            adnos = ""
            DescF = ""
            DescB = ""
            refno2 = ""
            CBsize = ""
            Op = ""
            AgLi = ""
            seq = ""
            sshring = ""
            sstatus = ""
            sstatus2 = ""
            DescL = ""
            DescM = ""
            RedStatus = ""
            Inout = 0

            ts = ""

            If sCase = "CUSREP" Then

                ' Single quotes in refNo are doubled so the value stays inside the SQL string
                ' literal; for example O'B is sent as O''B and matches a reference_no of O'B.
                ts = "select * from cusrep_det_edi Where reference_no = '" & Replace(refNo, "'", "''") & "' "

                ' sSQLrec and dt are not declared in this method, so they still hold the last
                ' result after it returns; the table is read back by the name given to
                ' SelectDataset.
                sSQLrec = Conn.SelectDataset(ts, "tblRDetail", modGParam.SqlConn)
                dt = sSQLrec.Tables("tblRDetail")
                ' Clearing first stops a second call from appending duplicate rows.
                lsCUSREP.Items.Clear()

                ' A reference with no rows skips the loop and leaves the list empty after the
                ' Clear, with no message.
                For Each dr In dt.Rows
                    ' Inout counts the rows read. The colours below are set on the item just added,
                    ' wherever a sorter places it in the list.
                    Inout = Inout + 1
                    ' For this table VesN receives voyage and voy receives port_of_discharge; what
                    ' each list column shows follows the order of AnyData below, not these names.
                    VesN = dr("voyage").ToString
                    voy = dr("port_of_discharge").ToString
                    ' A null arrival_date leaves the date column empty.
                    If IsDBNull(dr("arrival_date")) Then
                        portd = ""
                    Else
                        ' CDate parses the column's text with the current culture before it is
                        ' written back as two-digit day and month, four-digit year and a 24-hour
                        ' time; text that does not parse raises an exception, which ends the loop
                        ' with only the earlier rows in the list.
                        Dim xdate As Date = CDate(dr("arrival_date").ToString)
                        portd = xdate.ToString("dd/MM/yyyy HH:mm:ss")
                    End If
                    adnos = dr("ad_no").ToString

                    ' Six codes have words and anything else shows New, including an empty or null
                    ' column, since a null value's ToString is an empty string. For example E
                    ' gives Error and X gives New. Each branch below repeats this mapping for its
                    ' own status columns.
                    If dr("flag_accept").ToString = "A" Then
                        sstatus = "Accept"
                    ElseIf dr("flag_accept").ToString = "O" Then
                        sstatus = "Accept Original"
                    ElseIf dr("flag_accept").ToString = "S" Then
                        sstatus = "Send"
                    ElseIf dr("flag_accept").ToString = "E" Then
                        sstatus = "Error"
                    ElseIf dr("flag_accept").ToString = "C" Then
                        sstatus = "Cancel"
                    ElseIf dr("flag_accept").ToString = "R" Then
                        sstatus = "Resend"
                    Else
                        sstatus = "New"
                    End If

                    ' The bkk, lcb and md flags fill the second, third and fourth status columns
                    ' in the same way, each independent of flag_accept.
                    If dr("flag_accept_bkk").ToString = "A" Then
                        sstatus2 = "Accept"
                    ElseIf dr("flag_accept_bkk").ToString = "O" Then
                        sstatus2 = "Accept Original"
                    ElseIf dr("flag_accept_bkk").ToString = "S" Then
                        sstatus2 = "Send"
                    ElseIf dr("flag_accept_bkk").ToString = "E" Then
                        sstatus2 = "Error"
                    ElseIf dr("flag_accept_bkk").ToString = "C" Then
                        sstatus2 = "Cancel"
                    ElseIf dr("flag_accept_bkk").ToString = "R" Then
                        sstatus2 = "Resend"
                    Else
                        sstatus2 = "New"
                    End If

                    If dr("flag_accept_lcb").ToString = "A" Then
                        DescL = "Accept"
                    ElseIf dr("flag_accept_lcb").ToString = "O" Then
                        DescL = "Accept Original"
                    ElseIf dr("flag_accept_lcb").ToString = "S" Then
                        DescL = "Send"
                    ElseIf dr("flag_accept_lcb").ToString = "E" Then
                        DescL = "Error"
                    ElseIf dr("flag_accept_lcb").ToString = "C" Then
                        DescL = "Cancel"
                    ElseIf dr("flag_accept_lcb").ToString = "R" Then
                        DescL = "Resend"
                    Else
                        DescL = "New"
                    End If

                    If dr("flag_accept_md").ToString = "A" Then
                        DescM = "Accept"
                    ElseIf dr("flag_accept_md").ToString = "O" Then
                        DescM = "Accept Original"
                    ElseIf dr("flag_accept_md").ToString = "S" Then
                        DescM = "Send"
                    ElseIf dr("flag_accept_md").ToString = "E" Then
                        DescM = "Error"
                    ElseIf dr("flag_accept_md").ToString = "C" Then
                        DescM = "Cancel"
                    ElseIf dr("flag_accept_md").ToString = "R" Then
                        DescM = "Resend"
                    Else
                        DescM = "New"
                    End If

                    ' The leading empty string becomes the item's text, so the status words start
                    ' at subitem 1; the nine entries must match the column order of lsCUSREP.
                    AnyData = New String() {"", sstatus, sstatus2, DescL, DescM, VesN, voy, portd, adnos}
                    wItem = New ListViewItem(AnyData)
                    lsCUSREP.Items.Add(wItem)

                    ' Only the exact word Accept turns the row green. Accept Original does not,
                    ' because UCase gives ACCEPT ORIGINAL, which is not equal to ACCEPT.
                    If UCase(sstatus) = "ACCEPT" Then
                        wItem.BackColor = Color.LimeGreen
                    End If
                    If RedStatus = "1" Then
                        wItem.BackColor = Color.Red
                    End If

                Next

            ElseIf sCase = "SAOPER" Then

                ' The same dataset table name tblRDetail is used here, so sSQLrec and dt are
                ' replaced by this table's rows.
                ts = "select * from mman_bl_edi Where reference_no = '" & Replace(refNo, "'", "''") & "' "

                sSQLrec = Conn.SelectDataset(ts, "tblRDetail", modGParam.SqlConn)
                dt = sSQLrec.Tables("tblRDetail")
                ' Clearing before the loop means a reference with no rows shows an empty list
                ' rather than the previous reference's rows.
                lsSAOPER.Items.Clear()

                For Each dr In dt.Rows

                    Dim dset = New DataSet
                    Dim dt2 = New DataTable

                    Inout = Inout + 1

                    ' Here voy carries the container operator's tax id and portd its branch; voy
                    ' is also the key for the agent lookup just below.
                    voy = dr("container_opt_tax_id").ToString
                    portd = dr("container_opt_branch").ToString

                    '--- get newcompany ----------------
                    Dim tsql1 = "Select shipagent_name From shipagent where tax_id = '" & Replace(voy, "'", "''") & "'"
                    ' One extra query runs for every detail row on the same open connection, so a
                    ' reference with 20 rows makes 21 queries in all; the tax id's quotes are
                    ' doubled the same way as refNo.
                    dset = Conn.SelectDataset(tsql1, "comname", modGParam.SqlConn)
                    dt2 = dset.Tables("comname")
                    Dim newcomp As String = ""

                    ' If several agents share the tax id, the last row read wins. With no match
                    ' VesN is an empty string.
                    VesN = ""
                    For Each dr2 In dt2.Rows
                        VesN = dr2("shipagent_name").ToString
                    Next

                    ' This table keeps its codes in label_status columns rather than flag_accept
                    ' columns, and they map to words with the same six codes and the New fallback.
                    If dr("label_status").ToString = "A" Then
                        sstatus = "Accept"
                    ElseIf dr("label_status").ToString = "O" Then
                        sstatus = "Accept Original"
                    ElseIf dr("label_status").ToString = "S" Then
                        sstatus = "Send"
                    ElseIf dr("label_status").ToString = "E" Then
                        sstatus = "Error"
                    ElseIf dr("label_status").ToString = "C" Then
                        sstatus = "Cancel"
                    ElseIf dr("label_status").ToString = "R" Then
                        sstatus = "Resend"
                    Else
                        sstatus = "New"
                    End If

                    If dr("label_status_bkk").ToString = "A" Then
                        sstatus2 = "Accept"
                    ElseIf dr("label_status_bkk").ToString = "O" Then
                        sstatus2 = "Accept Original"
                    ElseIf dr("label_status_bkk").ToString = "S" Then
                        sstatus2 = "Send"
                    ElseIf dr("label_status_bkk").ToString = "E" Then
                        sstatus2 = "Error"
                    ElseIf dr("label_status_bkk").ToString = "C" Then
                        sstatus2 = "Cancel"
                    ElseIf dr("label_status_bkk").ToString = "R" Then
                        sstatus2 = "Resend"
                    Else
                        sstatus2 = "New"
                    End If

                    If dr("label_status_lcb").ToString = "A" Then
                        DescL = "Accept"
                    ElseIf dr("label_status_lcb").ToString = "O" Then
                        DescL = "Accept Original"
                    ElseIf dr("label_status_lcb").ToString = "S" Then
                        DescL = "Send"
                    ElseIf dr("label_status_lcb").ToString = "E" Then
                        DescL = "Error"
                    ElseIf dr("label_status_lcb").ToString = "C" Then
                        DescL = "Cancel"
                    ElseIf dr("label_status_lcb").ToString = "R" Then
                        DescL = "Resend"
                    Else
                        DescL = "New"
                    End If

                    If dr("label_status_md").ToString = "A" Then
                        DescM = "Accept"
                    ElseIf dr("label_status_md").ToString = "O" Then
                        DescM = "Accept Original"
                    ElseIf dr("label_status_md").ToString = "S" Then
                        DescM = "Send"
                    ElseIf dr("label_status_md").ToString = "E" Then
                        DescM = "Error"
                    ElseIf dr("label_status_md").ToString = "C" Then
                        DescM = "Cancel"
                    ElseIf dr("label_status_md").ToString = "R" Then
                        DescM = "Resend"
                    Else
                        DescM = "New"
                    End If

                    ' Eight entries, one fewer than lsCUSREP: this list has no delivery place
                    ' column, so adnos is not used in this branch.
                    AnyData = New String() {"", sstatus, sstatus2, DescL, DescM, VesN, voy, portd}
                    wItem = New ListViewItem(AnyData)
                    lsSAOPER.Items.Add(wItem)


                    If UCase(sstatus) = "ACCEPT" Then
                        wItem.BackColor = Color.LimeGreen
                    End If
                    If RedStatus = "1" Then
                        wItem.BackColor = Color.Red
                    End If


                Next

            ElseIf sCase = "MMAN" Then
                ' hman_bl_edi rows carry a RedStatus column, which this branch reads and which
                ' drives both the status text and the colour.
                ts = "select * from hman_bl_edi Where reference_no = '" & Replace(refNo, "'", "''") & "' "

                sSQLrec = Conn.SelectDataset(ts, "tblRDetail", modGParam.SqlConn)
                dt = sSQLrec.Tables("tblRDetail")
                lsMMAN.Items.Clear()
                For Each dr In dt.Rows
                    ' RedStatus is cleared first so that a value from the previous row cannot
                    ' carry over; it is then read from the row, where a null gives an empty
                    ' string.
                    RedStatus = ""
                    VesN = dr("bl_no").ToString
                    voy = dr("pol").ToString
                    portd = dr("port_of_discharge").ToString
                    adnos = dr("delivery_place").ToString
                    RedStatus = dr("RedStatus").ToString

                    Inout = Inout + 1

                    ' Code A with RedStatus 1 becomes Accept(Red). UCase gives ACCEPT(RED), so the
                    ' green test below fails and the red test colours the row. With any other
                    ' RedStatus the row shows Accept and turns green.
                    If dr("label_status").ToString = "A" Then
                        If RedStatus = "1" Then
                            sstatus = "Accept(Red)"
                        Else
                            sstatus = "Accept"
                        End If
                    ElseIf dr("label_status").ToString = "O" Then
                        sstatus = "Accept Original"
                    ElseIf dr("label_status").ToString = "S" Then
                        sstatus = "Send"
                    ElseIf dr("label_status").ToString = "E" Then
                        sstatus = "Error"
                    ElseIf dr("label_status").ToString = "C" Then
                        sstatus = "Cancel"
                    ElseIf dr("label_status").ToString = "R" Then
                        sstatus = "Resend"
                    Else
                        sstatus = "New"
                    End If

                    If dr("label_status_bkk").ToString = "A" Then
                        sstatus2 = "Accept"
                    ElseIf dr("label_status_bkk").ToString = "O" Then
                        sstatus2 = "Accept Original"
                    ElseIf dr("label_status_bkk").ToString = "S" Then
                        sstatus2 = "Send"
                    ElseIf dr("label_status_bkk").ToString = "E" Then
                        sstatus2 = "Error"
                    ElseIf dr("label_status_bkk").ToString = "C" Then
                        sstatus2 = "Cancel"
                    ElseIf dr("label_status_bkk").ToString = "R" Then
                        sstatus2 = "Resend"
                    Else
                        sstatus2 = "New"
                    End If

                    If dr("label_status_lcb").ToString = "A" Then
                        DescL = "Accept"
                    ElseIf dr("label_status_lcb").ToString = "O" Then
                        DescL = "Accept Original"
                    ElseIf dr("label_status_lcb").ToString = "S" Then
                        DescL = "Send"
                    ElseIf dr("label_status_lcb").ToString = "E" Then
                        DescL = "Error"
                    ElseIf dr("label_status_lcb").ToString = "C" Then
                        DescL = "Cancel"
                    ElseIf dr("label_status_lcb").ToString = "R" Then
                        DescL = "Resend"
                    Else
                        DescL = "New"
                    End If

                    If dr("label_status_md").ToString = "A" Then
                        DescM = "Accept"
                    ElseIf dr("label_status_md").ToString = "O" Then
                        DescM = "Accept Original"
                    ElseIf dr("label_status_md").ToString = "S" Then
                        DescM = "Send"
                    ElseIf dr("label_status_md").ToString = "E" Then
                        DescM = "Error"
                    ElseIf dr("label_status_md").ToString = "C" Then
                        DescM = "Cancel"
                    ElseIf dr("label_status_md").ToString = "R" Then
                        DescM = "Resend"
                    Else
                        DescM = "New"
                    End If

                    AnyData = New String() {"", sstatus, sstatus2, DescL, DescM, VesN, voy, portd, adnos}
                    wItem = New ListViewItem(AnyData)
                    lsMMAN.Items.Add(wItem)

                    ' Red is tested after green, so the row ends red whenever RedStatus is 1,
                    ' whatever the code. For example label_status E with RedStatus 1 shows Error
                    ' on a red row.
                    If UCase(sstatus) = "ACCEPT" Then
                        wItem.BackColor = Color.LimeGreen
                    End If
                    If RedStatus = "1" Then
                        wItem.BackColor = Color.Red
                    End If
                Next

            ElseIf sCase = "CLIS" Then

                ' baplie_bl_edi is read the same way, with its own column set mapped below.
                ts = "select * from baplie_bl_edi Where reference_no = '" & Replace(refNo, "'", "''") & "' "

                sSQLrec = Conn.SelectDataset(ts, "tblRDetail", modGParam.SqlConn)
                dt = sSQLrec.Tables("tblRDetail")
                lsCLIS.Items.Clear()

                For Each dr In dt.Rows
                    ' This table also supplies the container status and size type, carried in
                    ' DescF and DescB to the last two columns of the item.
                    VesN = dr("container_no").ToString
                    voy = dr("pol").ToString
                    portd = dr("pod").ToString
                    adnos = dr("delivery_place").ToString
                    DescF = dr("status").ToString
                    DescB = dr("container_sizetype").ToString

                    Inout = Inout + 1

                    If dr("label_status").ToString = "A" Then
                        sstatus = "Accept"

                    ElseIf dr("label_status").ToString = "O" Then
                        sstatus = "Accept Original"
                    ElseIf dr("label_status").ToString = "S" Then
                        sstatus = "Send"
                    ElseIf dr("label_status").ToString = "E" Then
                        sstatus = "Error"
                    ElseIf dr("label_status").ToString = "C" Then
                        sstatus = "Cancel"
                    ElseIf dr("label_status").ToString = "R" Then
                        sstatus = "Resend"
                    Else
                        sstatus = "New"
                    End If

                    If dr("label_status_bkk").ToString = "A" Then
                        sstatus2 = "Accept"
                    ElseIf dr("label_status_bkk").ToString = "O" Then
                        sstatus2 = "Accept Original"
                    ElseIf dr("label_status_bkk").ToString = "S" Then
                        sstatus2 = "Send"
                    ElseIf dr("label_status_bkk").ToString = "E" Then
                        sstatus2 = "Error"
                    ElseIf dr("label_status_bkk").ToString = "C" Then
                        sstatus2 = "Cancel"
                    ElseIf dr("label_status_bkk").ToString = "R" Then
                        sstatus2 = "Resend"
                    Else
                        sstatus2 = "New"
                    End If

                    If dr("label_status_lcb").ToString = "A" Then
                        DescL = "Accept"
                    ElseIf dr("label_status_lcb").ToString = "O" Then
                        DescL = "Accept Original"
                    ElseIf dr("label_status_lcb").ToString = "S" Then
                        DescL = "Send"
                    ElseIf dr("label_status_lcb").ToString = "E" Then
                        DescL = "Error"
                    ElseIf dr("label_status_lcb").ToString = "C" Then
                        DescL = "Cancel"
                    ElseIf dr("label_status_lcb").ToString = "R" Then
                        DescL = "Resend"
                    Else
                        DescL = "New"
                    End If

                    If dr("label_status_md").ToString = "A" Then
                        DescM = "Accept"
                    ElseIf dr("label_status_md").ToString = "O" Then
                        DescM = "Accept Original"
                    ElseIf dr("label_status_md").ToString = "S" Then
                        DescM = "Send"
                    ElseIf dr("label_status_md").ToString = "E" Then
                        DescM = "Error"
                    ElseIf dr("label_status_md").ToString = "C" Then
                        DescM = "Cancel"
                    ElseIf dr("label_status_md").ToString = "R" Then
                        DescM = "Resend"
                    Else
                        DescM = "New"
                    End If

                    ' Eleven entries. In details view a list shows only the subitems it has
                    ' columns for, so lsCLIS needs eleven columns for the status and size type to
                    ' appear.
                    AnyData = New String() {"", sstatus, sstatus2, DescL, DescM, VesN, voy, portd, adnos, DescF, DescB}
                    wItem = New ListViewItem(AnyData)
                    lsCLIS.Items.Add(wItem)


                    If UCase(sstatus) = "ACCEPT" Then
                        wItem.BackColor = Color.LimeGreen
                    End If
                    If RedStatus = "1" Then
                        wItem.BackColor = Color.Red
                    End If

                Next

            End If
            ' Closing here and again in Catch releases the connection whether or not a query or
            ' date conversion fails. An sCase that matches no branch reaches this line with no
            ' query run.
            Conn.CloseConnection(modGParam.SqlConn)
        Catch ex As Exception
            ' The error message is shown after the connection is closed, so the user can tell a
            ' failed load from a reference with no records.
            Conn.CloseConnection(modGParam.SqlConn)
            ' The exception is not rethrown, so the caller carries on as if the load had finished,
            ' and the message box is the only sign of the failure.
            MessageBox.Show(ex.Message)
        End Try

    End Sub

End Class
