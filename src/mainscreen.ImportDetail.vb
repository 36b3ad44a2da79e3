' Loads the detail rows of one EDI reference into one of four list views on the main screen,
' chosen by a case key. A single connection is opened first and used by every query in the call,
' including a per-row name lookup in the SAOPER branch, so it has to stay open until the last row
' is read; it is closed on both exit paths. Each branch runs one select filtered on reference_no,
' then turns every returned row into a string array: a blank first entry, four status words
' decoded from one-letter codes, then the row's own data columns. Rows are added in the order the
' query returns them and are coloured as they are added. The connection, dataset, table, current
' row, item and data-array variables are not declared in the method, so they still hold the values
' from the last row after the call ends.
Imports eman.FCL_Connection.SQL_Database
Imports eman.FCL_Command.SQL_Command
Imports eman.FCL_AccessControl.AccessControl
Imports eman.FC_Standard
Imports eman.FC_Datatable
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports CrystalDecisions.Crystalreports.Engine
Imports CrystalDecisions.Shared

Partial Public Class mainscreen
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Target of the SAOPER branch: each item has blank text, four status subitems, then agent
    ''' name, tax id and branch.
    ''' </summary>
    Friend WithEvents lsSAOPER_im As System.Windows.Forms.ListView
    ''' <summary>
    ''' Target of the CLIS branch, which builds the widest row of the four: blank text, four
    ''' statuses, then container number, pol, pod, delivery place, status and size/type.
    ''' </summary>
    Friend WithEvents lsCLIS_im As System.Windows.Forms.ListView
    ''' <summary>
    ''' Target of the MMAN branch; its first status column can read "Accept(Red)", and its rows can
    ''' be painted red from the RedStatus column.
    ''' </summary>
    Friend WithEvents lsMMAN_im As System.Windows.Forms.ListView
#End Region

    ''' <summary>
    ''' Fills the list view chosen by sCase ("CUSREP", "SAOPER", "MMAN" or "CLIS") with the detail
    ''' lines for refNo. Any other sCase opens and closes the connection and changes nothing. Each
    ''' list is cleared before it is filled, so calling again with the same case rebuilds it rather
    ''' than appending. Any exception is shown after the connection is closed, and the list
    ''' keeps only the rows added before the failure.
    ''' </summary>
    Private Sub Setdata_Detail_im(ByVal refNo As String, ByVal sCase As String)
        ' Several of these locals hold different data in each branch. For example, SBillwtPol
        ' holds the voyage in CUSREP, the agent name in SAOPER, bl_no in MMAN and the container
        ' number in CLIS, so read each branch's assignments rather than relying on the names.
        Dim SCrib, SYardP As String
        Dim SYardL, SBillwtPol, SEstimate, SCriteria, SSealNo As String
        Dim SCBM_SCBF_Weight, sVesselLine, sVoyageC As String
        Dim i As Integer
        Dim Sout1, Sout2, Sout3, Sout4, Sout5, Sout6 As String
        Dim sSQL As String
        Dim sSQLcmd, SBM As String
        Dim RdDate As Date
        Try
            ' The connection is opened before the case is checked, and every select below passes
            ' SqlConn explicitly.
            SqlConn = Conn.OpenConnection("")
            ' Every string starts as "", so a column that a branch does not assign shows empty
            ' text rather than Nothing.
            SBillwtPol = "" : SYardL = "" : SYardP = "" : SSealNo = "" : SCriteria = "" : SCBM_SCBF_Weight = ""
            SEstimate = "" : SCrib = "" : sVesselLine = "" : sVoyageC = "" : Sout5 = "" : Sout6 = ""
            Sout1 = "" : Sout2 = "" : Sout3 = "" : Sout4 = "" : SBM = ""
            ' i counts the rows added in this call. Colours are set on the item just added,
            ' wherever a sorter places it in the list.
            i = 0
            'detail
            sSQLcmd = ""
            If sCase = "CUSREP" Then
                ' Each single quote in refNo is doubled before the value is placed between quotes,
                ' so a reference typed as AB'1 appears as AB''1 in the command text.
                sSQLcmd = "select * from cusrep_det_edi Where reference_no = '" & refNo.Replace("'", "''") & "' "
                ' The table is read back under the same name that is passed here. If this select
                ' throws, the Clear below is never reached and the list still shows the rows from
                ' its previous fill.
                sSQLrec = Conn.SelectDataset(sSQLcmd, "tblRDetail", SqlConn)
                dt = sSQLrec.Tables("tblRDetail")
                ' Only the list for this case is cleared; the other three lists keep whatever they
                ' were showing.
                lsCUSREP_im.Items.Clear()
                For Each dr In dt.Rows
                    i += 1
                    SBillwtPol = dr("voyage").ToString
                    SYardL = dr("port_of_discharge").ToString
                    ' A null arrival_date leaves the date column blank. Parsing follows the
                    ' current culture.
                    If IsDBNull(dr("arrival_date")) Then
                        SYardP = ""
                    Else
                        RdDate = CDate(dr("arrival_date").ToString)
                        ' HH gives a 24-hour clock, so a 2 pm arrival shows as 14:00:00. The day
                        ' always comes before the month, although .NET replaces each / with the
                        ' current culture's date separator.
                        SYardP = RdDate.ToString("dd/MM/yyyy HH:mm:ss")
                    End If
                    SSealNo = dr("ad_no").ToString

                    ' Status letters map to words: A is Accept, O is Accept Original, S is Send, E
                    ' is Error, C is Cancel and R is Resend. Any other value falls through to New,
                    ' including a null column (whose ToString is "") and an unknown letter such as
                    ' X.
                    If dr("flag_accept").ToString = "A" Then
                        Sout1 = "Accept"
                    ElseIf dr("flag_accept").ToString = "O" Then
                        Sout1 = "Accept Original"
                    ElseIf dr("flag_accept").ToString = "S" Then
                        Sout1 = "Send"
                    ElseIf dr("flag_accept").ToString = "E" Then
                        Sout1 = "Error"
                    ElseIf dr("flag_accept").ToString = "C" Then
                        Sout1 = "Cancel"
                    ElseIf dr("flag_accept").ToString = "R" Then
                        Sout1 = "Resend"
                    Else
                        Sout1 = "New"
                    End If
                    ' The same letter-to-word mapping, applied to the bkk flag, fills the status
                    ' column at index 2.
                    If dr("flag_accept_bkk").ToString = "A" Then
                        Sout2 = "Accept"
                    ElseIf dr("flag_accept_bkk").ToString = "O" Then
                        Sout2 = "Accept Original"
                    ElseIf dr("flag_accept_bkk").ToString = "S" Then
                        Sout2 = "Send"
                    ElseIf dr("flag_accept_bkk").ToString = "E" Then
                        Sout2 = "Error"
                    ElseIf dr("flag_accept_bkk").ToString = "C" Then
                        Sout2 = "Cancel"
                    ElseIf dr("flag_accept_bkk").ToString = "R" Then
                        Sout2 = "Resend"
                    Else
                        Sout2 = "New"
                    End If
                    ' The same mapping, applied to the lcb flag, fills index 3.
                    If dr("flag_accept_lcb").ToString = "A" Then
                        Sout3 = "Accept"
                    ElseIf dr("flag_accept_lcb").ToString = "O" Then
                        Sout3 = "Accept Original"
                    ElseIf dr("flag_accept_lcb").ToString = "S" Then
                        Sout3 = "Send"
                    ElseIf dr("flag_accept_lcb").ToString = "E" Then
                        Sout3 = "Error"
                    ElseIf dr("flag_accept_lcb").ToString = "C" Then
                        Sout3 = "Cancel"
                    ElseIf dr("flag_accept_lcb").ToString = "R" Then
                        Sout3 = "Resend"
                    Else
                        Sout3 = "New"
                    End If
                    ' The same mapping, applied to the md flag, fills index 4.
                    If dr("flag_accept_md").ToString = "A" Then
                        Sout4 = "Accept"
                    ElseIf dr("flag_accept_md").ToString = "O" Then
                        Sout4 = "Accept Original"
                    ElseIf dr("flag_accept_md").ToString = "S" Then
                        Sout4 = "Send"
                    ElseIf dr("flag_accept_md").ToString = "E" Then
                        Sout4 = "Error"
                    ElseIf dr("flag_accept_md").ToString = "C" Then
                        Sout4 = "Cancel"
                    ElseIf dr("flag_accept_md").ToString = "R" Then
                        Sout4 = "Resend"
                    Else
                        Sout4 = "New"
                    End If

                    ' Index 0 becomes the item's text and stays blank; indexes 1 to 8 become
                    ' subitems. This row therefore holds four statuses, then voyage, port of
                    ' discharge, formatted arrival date and ad_no.
                    AnyData = New String() {"", Sout1, Sout2, Sout3, Sout4, SBillwtPol, SYardL, SYardP, SSealNo}
                    wItem = New ListViewItem(AnyData)
                    lsCUSREP_im.Items.Add(wItem)
                    ' Only the exact word Accept turns the row lime green. "Accept Original"
                    ' upper-cases to ACCEPT ORIGINAL and is left uncoloured.
                    If UCase(Sout1) = "ACCEPT" Then
                        wItem.BackColor = Color.LimeGreen
                    End If
                    ' This test runs after the green one, so when both conditions hold, red wins.
                    If SBM = "1" Then
                        wItem.BackColor = Color.Red
                    End If
                Next dr

            ElseIf sCase = "SAOPER" Then
                ' The SAOPER branch reads mman_bl_edi, filtered on the same reference number.
                sSQLcmd = "select * from mman_bl_edi Where reference_no = '" & refNo.Replace("'", "''") & "' "
                sSQLrec = Conn.SelectDataset(sSQLcmd, "tblRDetail", SqlConn)
                dt = sSQLrec.Tables("tblRDetail")
                lsSAOPER_im.Items.Clear()
                For Each dr In dt.Rows
                    ' ds1 and dt1 are created fresh for each row, then replaced by the lookup
                    ' result.
                    Dim ds1 As New DataSet
                    Dim dt1 As New DataTable
                    i += 1
                    SYardL = dr("container_opt_tax_id").ToString
                    SYardP = dr("container_opt_branch").ToString

                    ' Each detail row triggers one extra select on the same open connection to
                    ' turn the operator's tax id into an agent name, so 20 detail rows cost 21
                    ' queries in all.
                    sSQL = "Select shipagent_name From shipagent where tax_id = '" & SYardL.Replace("'", "''") & "'"
                    ds1 = Conn.SelectDataset(sSQL, "comname", SqlConn)
                    dt1 = ds1.Tables("comname")
                    Dim sCom As String = ""
                    ' The name is reset for each row, so a tax id with no match shows an empty
                    ' name instead of the previous row's name.
                    SBillwtPol = ""
                    ' If several agents share the tax id, each one overwrites the last, so the
                    ' name from the final returned row is shown.
                    For Each dr2 In dt1.Rows
                        SBillwtPol = dr2("shipagent_name").ToString
                    Next dr2

                    ' The SAOPER statuses come from the label_status columns, not the flag_accept
                    ' columns read by CUSREP, but they use the same letter mapping.
                    If dr("label_status").ToString = "A" Then
                        Sout1 = "Accept"
                    ElseIf dr("label_status").ToString = "O" Then
                        Sout1 = "Accept Original"
                    ElseIf dr("label_status").ToString = "S" Then
                        Sout1 = "Send"
                    ElseIf dr("label_status").ToString = "E" Then
                        Sout1 = "Error"
                    ElseIf dr("label_status").ToString = "C" Then
                        Sout1 = "Cancel"
                    ElseIf dr("label_status").ToString = "R" Then
                        Sout1 = "Resend"
                    Else
                        Sout1 = "New"
                    End If
                    If dr("label_status_bkk").ToString = "A" Then
                        Sout2 = "Accept"
                    ElseIf dr("label_status_bkk").ToString = "O" Then
                        Sout2 = "Accept Original"
                    ElseIf dr("label_status_bkk").ToString = "S" Then
                        Sout2 = "Send"
                    ElseIf dr("label_status_bkk").ToString = "E" Then
                        Sout2 = "Error"
                    ElseIf dr("label_status_bkk").ToString = "C" Then
                        Sout2 = "Cancel"
                    ElseIf dr("label_status_bkk").ToString = "R" Then
                        Sout2 = "Resend"
                    Else
                        Sout2 = "New"
                    End If
                    If dr("label_status_lcb").ToString = "A" Then
                        Sout3 = "Accept"
                    ElseIf dr("label_status_lcb").ToString = "O" Then
                        Sout3 = "Accept Original"
                    ElseIf dr("label_status_lcb").ToString = "S" Then
                        Sout3 = "Send"
                    ElseIf dr("label_status_lcb").ToString = "E" Then
                        Sout3 = "Error"
                    ElseIf dr("label_status_lcb").ToString = "C" Then
                        Sout3 = "Cancel"
                    ElseIf dr("label_status_lcb").ToString = "R" Then
                        Sout3 = "Resend"
                    Else
                        Sout3 = "New"
                    End If
                    If dr("label_status_md").ToString = "A" Then
                        Sout4 = "Accept"
                    ElseIf dr("label_status_md").ToString = "O" Then
                        Sout4 = "Accept Original"
                    ElseIf dr("label_status_md").ToString = "S" Then
                        Sout4 = "Send"
                    ElseIf dr("label_status_md").ToString = "E" Then
                        Sout4 = "Error"
                    ElseIf dr("label_status_md").ToString = "C" Then
                        Sout4 = "Cancel"
                    ElseIf dr("label_status_md").ToString = "R" Then
                        Sout4 = "Resend"
                    Else
                        Sout4 = "New"
                    End If

                    ' This row has eight entries, one fewer than CUSREP: after the four statuses
                    ' come agent name, tax id and branch, with no fourth data column.
                    AnyData = New String() {"", Sout1, Sout2, Sout3, Sout4, SBillwtPol, SYardL, SYardP}
                    wItem = New ListViewItem(AnyData)
                    lsSAOPER_im.Items.Add(wItem)
                    If UCase(Sout1) = "ACCEPT" Then
                        wItem.BackColor = Color.LimeGreen
                    End If
                    If SBM = "1" Then
                        wItem.BackColor = Color.Red
                    End If
                Next dr
            ElseIf sCase = "MMAN" Then
                ' The MMAN branch reads hman_bl_edi, filtered on the reference number.
                sSQLcmd = "select * from hman_bl_edi Where reference_no = '" & refNo.Replace("'", "''") & "' "
                sSQLrec = Conn.SelectDataset(sSQLcmd, "tblRDetail", SqlConn)
                dt = sSQLrec.Tables("tblRDetail")
                lsMMAN_im.Items.Clear()
                For Each dr In dt.Rows
                    SBM = ""

                    SBillwtPol = dr("bl_no").ToString
                    SYardL = dr("pol").ToString
                    SYardP = dr("port_of_discharge").ToString
                    SSealNo = dr("delivery_place").ToString
                    ' SBM is taken from each row's RedStatus, so one row's red flag never carries
                    ' over to the next.
                    SBM = dr("RedStatus").ToString
                    i += 1
                    ' Worked case: label_status A with RedStatus 1 gives "Accept(Red)", which is
                    ' not "ACCEPT" once upper-cased, so the green step is skipped and the red step
                    ' paints the row. With RedStatus 0, the same row reads Accept and turns lime
                    ' green.
                    If dr("label_status").ToString = "A" Then
                        If SBM = "1" Then
                            Sout1 = "Accept(Red)"
                        Else
                            Sout1 = "Accept"
                        End If

                    ElseIf dr("label_status").ToString = "O" Then
                        Sout1 = "Accept Original"
                    ElseIf dr("label_status").ToString = "S" Then
                        Sout1 = "Send"
                    ElseIf dr("label_status").ToString = "E" Then
                        Sout1 = "Error"
                    ElseIf dr("label_status").ToString = "C" Then
                        Sout1 = "Cancel"
                    ElseIf dr("label_status").ToString = "R" Then
                        Sout1 = "Resend"
                    Else
                        Sout1 = "New"
                    End If
                    If dr("label_status_bkk").ToString = "A" Then
                        Sout2 = "Accept"
                    ElseIf dr("label_status_bkk").ToString = "O" Then
                        Sout2 = "Accept Original"
                    ElseIf dr("label_status_bkk").ToString = "S" Then
                        Sout2 = "Send"
                    ElseIf dr("label_status_bkk").ToString = "E" Then
                        Sout2 = "Error"
                    ElseIf dr("label_status_bkk").ToString = "C" Then
                        Sout2 = "Cancel"
                    ElseIf dr("label_status_bkk").ToString = "R" Then
                        Sout2 = "Resend"
                    Else
                        Sout2 = "New"
                    End If
                    If dr("label_status_lcb").ToString = "A" Then
                        Sout3 = "Accept"
                    ElseIf dr("label_status_lcb").ToString = "O" Then
                        Sout3 = "Accept Original"
                    ElseIf dr("label_status_lcb").ToString = "S" Then
                        Sout3 = "Send"
                    ElseIf dr("label_status_lcb").ToString = "E" Then
                        Sout3 = "Error"
                    ElseIf dr("label_status_lcb").ToString = "C" Then
                        Sout3 = "Cancel"
                    ElseIf dr("label_status_lcb").ToString = "R" Then
                        Sout3 = "Resend"
                    Else
                        Sout3 = "New"
                    End If
                    If dr("label_status_md").ToString = "A" Then
                        Sout4 = "Accept"
                    ElseIf dr("label_status_md").ToString = "O" Then
                        Sout4 = "Accept Original"
                    ElseIf dr("label_status_md").ToString = "S" Then
                        Sout4 = "Send"
                    ElseIf dr("label_status_md").ToString = "E" Then
                        Sout4 = "Error"
                    ElseIf dr("label_status_md").ToString = "C" Then
                        Sout4 = "Cancel"
                    ElseIf dr("label_status_md").ToString = "R" Then
                        Sout4 = "Resend"
                    Else
                        Sout4 = "New"
                    End If
                    ' This row has nine entries: four statuses, then bl_no, pol, port of discharge
                    ' and delivery place.
                    AnyData = New String() {"", Sout1, Sout2, Sout3, Sout4, SBillwtPol, SYardL, SYardP, SSealNo}
                    wItem = New ListViewItem(AnyData)
                    lsMMAN_im.Items.Add(wItem)
                    If UCase(Sout1) = "ACCEPT" Then
                        wItem.BackColor = Color.LimeGreen
                    End If
                    ' Any row whose RedStatus is "1" turns red whatever its label_status; for
                    ' example, an Error row with RedStatus 1 is painted red.
                    If SBM = "1" Then
                        wItem.BackColor = Color.Red
                    End If
                Next dr
            ElseIf sCase = "CLIS" Then
                ' The CLIS branch reads baplie_bl_edi, filtered on the reference number. Its i = i
                ' + 1 below counts rows the same way as i += 1 does in the other branches.
                sSQLcmd = "select * from baplie_bl_edi Where reference_no = '" & refNo.Replace("'", "''") & "' "
                sSQLrec = Conn.SelectDataset(sSQLcmd, "tblRDetail", SqlConn)
                dt = sSQLrec.Tables("tblRDetail")
                lsCLIS_im.Items.Clear()
                For Each dr In dt.Rows
                    SBillwtPol = dr("container_no").ToString
                    SYardL = dr("pol").ToString
                    SYardP = dr("pod").ToString
                    SSealNo = dr("delivery_place").ToString
                    ' The row's own status column is kept as plain text and is not decoded, unlike
                    ' the four label_status columns.
                    SCriteria = dr("status").ToString
                    SCBM_SCBF_Weight = dr("container_sizetype").ToString
                    i = i + 1
                    If dr("label_status").ToString = "A" Then
                        Sout1 = "Accept"
                    ElseIf dr("label_status").ToString = "O" Then
                        Sout1 = "Accept Original"
                    ElseIf dr("label_status").ToString = "S" Then
                        Sout1 = "Send"
                    ElseIf dr("label_status").ToString = "E" Then
                        Sout1 = "Error"
                    ElseIf dr("label_status").ToString = "C" Then
                        Sout1 = "Cancel"
                    ElseIf dr("label_status").ToString = "R" Then
                        Sout1 = "Resend"
                    Else
                        Sout1 = "New"
                    End If
                    If dr("label_status_bkk").ToString = "A" Then
                        Sout2 = "Accept"
                    ElseIf dr("label_status_bkk").ToString = "O" Then
                        Sout2 = "Accept Original"
                    ElseIf dr("label_status_bkk").ToString = "S" Then
                        Sout2 = "Send"
                    ElseIf dr("label_status_bkk").ToString = "E" Then
                        Sout2 = "Error"
                    ElseIf dr("label_status_bkk").ToString = "C" Then
                        Sout2 = "Cancel"
                    ElseIf dr("label_status_bkk").ToString = "R" Then
                        Sout2 = "Resend"
                    Else
                        Sout2 = "New"
                    End If
                    If dr("label_status_lcb").ToString = "A" Then
                        Sout3 = "Accept"
                    ElseIf dr("label_status_lcb").ToString = "O" Then
                        Sout3 = "Accept Original"
                    ElseIf dr("label_status_lcb").ToString = "S" Then
                        Sout3 = "Send"
                    ElseIf dr("label_status_lcb").ToString = "E" Then
                        Sout3 = "Error"
                    ElseIf dr("label_status_lcb").ToString = "C" Then
                        Sout3 = "Cancel"
                    ElseIf dr("label_status_lcb").ToString = "R" Then
                        Sout3 = "Resend"
                    Else
                        Sout3 = "New"
                    End If
                    If dr("label_status_md").ToString = "A" Then
                        Sout4 = "Accept"
                    ElseIf dr("label_status_md").ToString = "O" Then
                        Sout4 = "Accept Original"
                    ElseIf dr("label_status_md").ToString = "S" Then
                        Sout4 = "Send"
                    ElseIf dr("label_status_md").ToString = "E" Then
                        Sout4 = "Error"
                    ElseIf dr("label_status_md").ToString = "C" Then
                        Sout4 = "Cancel"
                    ElseIf dr("label_status_md").ToString = "R" Then
                        Sout4 = "Resend"
                    Else
                        Sout4 = "New"
                    End If

                    ' This row has eleven entries, the most of any branch. The last two carry the
                    ' raw status column and the container size/type, separate from the four
                    ' decoded label statuses.
                    AnyData = New String() {"", Sout1, Sout2, Sout3, Sout4, SBillwtPol, SYardL, SYardP, SSealNo, SCriteria, SCBM_SCBF_Weight}
                    wItem = New ListViewItem(AnyData)
                    lsCLIS_im.Items.Add(wItem)
                    If UCase(Sout1) = "ACCEPT" Then
                        wItem.BackColor = Color.LimeGreen
                    End If
                    If SBM = "1" Then
                        wItem.BackColor = Color.Red
                    End If
                Next dr
            End If

            ' The connection is closed on both the normal and the error path. An error is shown
            ' to the user, so an empty list means no rows.
            Conn.CloseConnection(SqlConn)

        Catch ex As Exception
            ' This is reached from any failed query or conversion, for example CDate rejecting an
            ' arrival_date string, or dr(...) naming a column the returned table does not have.
            Conn.CloseConnection(SqlConn)
            ' Only the exception message is shown. Rows already added to the current list stay
            ' there, and the other lists are untouched.
            MessageBox.Show(ex.Message)
        End Try
    End Sub


End Class
