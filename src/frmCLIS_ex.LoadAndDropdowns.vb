' Loads one reference number's header record and container lines into this form, clears the
' container detail fields, and fills the lookup combo boxes from reference tables. SetDataToUI
' fills the header text boxes. Set_DataGrid fills the lsCLIS list, then calls EmptyField and
' emptySDetail, and locks or unlocks the RCN field depending on whether any line has been
' processed. The methods share the form-level SqlConn, sSQLrec and dt fields, so each query opens
' its own connection and closes it before the next one reuses that field. Each combo box loads its
' list only when it drops down, then tries to reselect the item it showed before.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Imports eMan.Classes
Imports System.Net.Mail
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Windows.Forms
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic

Partial Public Class frmCLIS_ex
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns True for a blank weight unit or one of five accepted codes, and False for anything
    ''' else or when any exception is raised. The comparison uppercases the input first, so "kgm"
    ''' returns True while "LBS" returns False. The connection it opens is not used for the check
    ''' itself.
    ''' </summary>
    Private Function ValidateWT(ByVal WT As String) As Boolean

        Try

            SqlConn = Conn.OpenConnection("")

            ' An empty unit counts as valid, so callers can leave the unit unset.
            If WT = "" Then
                ValidateWT = True

            ElseIf UCase(WT) = "KGM" Or UCase(WT) = "TNE" Or UCase(WT) = "GRM" _
               Or UCase(WT) = "CTM" Or UCase(WT) = "MTQ" Then
                ValidateWT = True
            Else
                ValidateWT = False
            End If

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ' Any failure, including one from opening the connection, is reported as an invalid
            ' unit.
            ValidateWT = False
            Conn.CloseConnection(SqlConn)
        End Try


    End Function

    ''' <summary>
    ''' Fills the header text boxes from the baplie_edi rows for refNo and resolves the ship agent's
    ''' name from the shipagent table. Errors are swallowed, so the fields keep whatever values were
    ''' set before the failure.
    ''' </summary>
    Private Sub SetDataToUI(ByVal refNo As String)
        Try
            SqlConn = Conn.OpenConnection("")

            ' Single quotes are doubled before concatenation, so a reference such as A'1 becomes
            ' A''1 inside the literal.
            Dim wSql As String = "Select * From baplie_edi where reference_no = '" & Replace(refNo, "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(wSql, "baplie_edi", SqlConn)
            dt = sSQLrec.Tables("baplie_edi")
            ' The header connection is closed here. The loop below reopens SqlConn for each row's
            ' ship agent lookup.
            Conn.CloseConnection(SqlConn)

            ' If more than one header row matches, each row overwrites the same controls, so the
            ' last row decides the values shown.
            For Each dr In dt.Rows
                Dim str As String = ""

                txRefNo.Text = refNo
                txRCNNo.Text = dr("received_ctrn_no").ToString
                txCallsign.Text = dr("callsign").ToString

                Dim Process As String = ""
                ' Only the code "22" maps to EXPORT. Any other value, including blank, is shown as
                ' IMPORT.
                If dr("processing_indicator").ToString = "22" Then
                    Process = "EXPORT"
                Else
                    Process = "IMPORT"
                End If
                txProcessing.Text = Process
                txVoy.Text = dr("voyage").ToString
                txShipagentId.Text = dr("shipagent_tax_id").ToString
                txShipBranch.Text = dr("shipagent_branch").ToString

                Dim ds As New DataSet
                Dim dt As New DataTable
                ' The ship agent is first looked up by tax id. The local ds and dt here are
                ' separate from the form-level dataset used for the header.
                Dim sSql As String = " Select * from shipagent where tax_id = '" & Replace(dr("shipagent_tax_id").ToString, "'", "''") & "'"

                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(sSql, "shipagent", SqlConn)
                dt = ds.Tables("shipagent")
                ' When the tax id matches no rows, the lookup is retried by shipagent_code on a
                ' fresh connection.
                If dt.Rows.Count = 0 Then
                    sSql = " Select * from shipagent where shipagent_code = '" & Replace(dr("shipagent_code").ToString, "'", "''") & "'"
                    Conn.CloseConnection(SqlConn)
                    SqlConn = Conn.OpenConnection("")
                    ds = Conn.SelectDataset(sSql, "shipagent", SqlConn)
                    dt = ds.Tables("shipagent")
                End If

                ' The last matching agent row supplies the name. Its branch is used only when the
                ' header row left the branch blank.
                For Each dr1 In dt.Rows
                    txShipagentName.Text = dr1("shipagent_name").ToString
                    If Trim(txShipBranch.Text) = "" Then
                        txShipBranch.Text = dr1("shipagent_branch").ToString
                    End If
                Next

                Conn.CloseConnection(SqlConn)
                txUserId.Text = dr("edi_user_id").ToString
                ' The date is assigned as text and converted by Visual Basic. A blank or
                ' unparsable value raises an exception and ends the fill at this point.
                dtpArrival.Value = dr("arrival_date").ToString
                txBerthNo.Text = dr("Berth_no").ToString
            Next

        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the lsCLIS list from baplie_bl_edi rows for refNo, one item per container line, and
    ''' then clears the detail fields. Unlike the other loaders, it shows the exception message to
    ''' the user.
    ''' </summary>
    Private Sub Set_DataGrid(ByVal refNo As String)


        Try
            SqlConn = Conn.OpenConnection("")
            Dim seqno As String = ""
            Dim cntNo As String = ""
            Dim pod As String = ""
            Dim pol As String = ""
            Dim shed As String = ""
            Dim place As String = ""
            Dim ctOpt As String = ""
            Dim status As String = ""
            Dim Ses_no As String = ""
            Dim cntstatus As String = ""
            Dim CntSizeType As String = ""
            Dim cntType As String = ""
            Dim labelstatus As String = ""
            Dim labelstatusbkk As String = ""
            Dim labelstatuslcb As String = ""
            Dim labelstatusmd As String = ""
            Dim labelstatusb2b As String = ""
            ' Becomes True when any row has a label status that has been acted on, meaning any
            ' code other than N or blank.
            Dim ReOpen As Boolean


            ' seq_no is cast to int for sorting, so "10" comes after "9" instead of after "1". A
            ' non-numeric seq_no makes the query fail and the error message is shown.
            Dim wSql As String = "Select * From baplie_bl_edi where reference_no = '" & Replace(refNo, "'", "''") & "' order by CAST(seq_no AS int)"

            sSQLrec = Conn.SelectDataset(wSql, "baplie_bl_edi", SqlConn)
            dt = sSQLrec.Tables("baplie_bl_edi")
            Conn.CloseConnection(SqlConn)

            ' The list is cleared only after the query succeeds, so a failed query leaves the
            ' previous items in place.
            lsCLIS.Items.Clear()

            ReOpen = False

            For Each dr In dt.Rows

                seqno = dr("seq_no").ToString
                cntNo = dr("container_no").ToString
                ctOpt = dr("container_opt_tax_id").ToString
                pod = dr("pod").ToString
                pol = dr("pol").ToString
                shed = dr("shed_number").ToString
                place = dr("delivery_place").ToString
                status = dr("status").ToString
                Ses_no = dr("container_status_seq").ToString
                CntSizeType = dr("container_sizetype").ToString

                Dim ds As New DataSet
                Dim dt4 As New DataTable
                ' The row's container_status_seq is turned into its description through one extra
                ' query per row.
                Dim sSql3 As String = " Select * from container_status where seq_no = '" & Replace(Ses_no, "'", "''") & "'"

                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(sSql3, "container_status", SqlConn)
                dt4 = ds.Tables("container_status")

                ' The description is reset for each row, so a row with no matching status shows
                ' blank instead of the previous row's value.
                cntstatus = ""
                For Each dr4 In dt4.Rows
                    cntstatus = dr4("STATUS_DESC").ToString
                Next
                Conn.CloseConnection(SqlConn)
                labelstatus = dr("label_status").ToString

                ' Codes are mapped to words: A=Accept, E=Error, R=Resend, N=New, C=Cancel, S=Send.
                ' Every code except N sets ReOpen, and unknown codes are shown as they are.
                If labelstatus = "A" Then
                    labelstatus = "Accept"
                    ReOpen = True
                ElseIf labelstatus = "E" Then
                    labelstatus = "Error"
                    ReOpen = True
                ElseIf labelstatus = "R" Then
                    labelstatus = "Resend"
                    ReOpen = True
                ElseIf labelstatus = "N" Then
                    labelstatus = "New"
                ElseIf labelstatus = "C" Then
                    labelstatus = "Cancel"
                    ReOpen = True
                ElseIf labelstatus = "S" Then
                    labelstatus = "Send"
                    ReOpen = True
                End If

                ' The bkk, lcb, md and b2b statuses use the same mapping and the same ReOpen rule.
                ' A line with label_status "N" and label_status_bkk "S" therefore still sets
                ' ReOpen.
                labelstatusbkk = dr("label_status_bkk").ToString
                If labelstatusbkk = "A" Then
                    labelstatusbkk = "Accept"
                    ReOpen = True
                ElseIf labelstatusbkk = "E" Then
                    labelstatusbkk = "Error"
                    ReOpen = True
                ElseIf labelstatusbkk = "R" Then
                    labelstatusbkk = "Resend"
                    ReOpen = True
                ElseIf labelstatusbkk = "N" Then
                    labelstatusbkk = "New"
                ElseIf labelstatusbkk = "C" Then
                    labelstatusbkk = "Cancel"
                    ReOpen = True
                ElseIf labelstatusbkk = "S" Then
                    labelstatusbkk = "Send"
                    ReOpen = True
                End If

                labelstatuslcb = dr("label_status_lcb").ToString
                If labelstatuslcb = "A" Then
                    labelstatuslcb = "Accept"
                    ReOpen = True
                ElseIf labelstatuslcb = "E" Then
                    labelstatuslcb = "Error"
                    ReOpen = True
                ElseIf labelstatuslcb = "R" Then
                    labelstatuslcb = "Resend"
                    ReOpen = True
                ElseIf labelstatuslcb = "N" Then
                    labelstatuslcb = "New"
                ElseIf labelstatuslcb = "C" Then
                    labelstatuslcb = "Cancel"
                    ReOpen = True
                ElseIf labelstatuslcb = "S" Then
                    labelstatuslcb = "Send"
                    ReOpen = True
                End If

                labelstatusmd = dr("label_status_md").ToString
                If labelstatusmd = "A" Then
                    labelstatusmd = "Accept"
                    ReOpen = True
                ElseIf labelstatusmd = "E" Then
                    labelstatusmd = "Error"
                    ReOpen = True
                ElseIf labelstatusmd = "R" Then
                    labelstatusmd = "Resend"
                    ReOpen = True
                ElseIf labelstatusmd = "N" Then
                    labelstatusmd = "New"
                ElseIf labelstatusmd = "C" Then
                    labelstatusmd = "Cancel"
                    ReOpen = True
                ElseIf labelstatusmd = "S" Then
                    labelstatusmd = "Send"
                    ReOpen = True
                End If
                labelstatusb2b = dr("label_status_b2b").ToString
                If labelstatusb2b = "A" Then
                    labelstatusb2b = "Accept"
                    ReOpen = True
                ElseIf labelstatusb2b = "E" Then
                    labelstatusb2b = "Error"
                    ReOpen = True
                ElseIf labelstatusb2b = "R" Then
                    labelstatusb2b = "Resend"
                    ReOpen = True
                ElseIf labelstatusb2b = "N" Then
                    labelstatusb2b = "New"
                ElseIf labelstatusb2b = "C" Then
                    labelstatusb2b = "Cancel"
                    ReOpen = True
                ElseIf labelstatusb2b = "S" Then
                    labelstatusb2b = "Send"
                    ReOpen = True
                End If

                ' The order of the array must match the list view's column order: sequence,
                ' container, operator, POD, POL, shed, place, status description, size type, then
                ' the five label statuses.
                AnyData = New String() {seqno, cntNo, ctOpt, pod, pol, shed, place, cntstatus, CntSizeType, labelstatus, labelstatusbkk, labelstatuslcb, labelstatusmd, labelstatusb2b}
                wItem = New ListViewItem(AnyData)
                lsCLIS.Items.Add(wItem)
            Next

            ' The detail fields are cleared after the reload, so no stale container stays
            ' selected.
            Call EmptyField()
            emptySDetail()

            ' Once any line has been sent or answered, the RCN number and its search button are
            ' locked. A batch where every line is New or blank stays editable.
            If ReOpen = True Then
                txRCNNo.ReadOnly = True
                btSRcn.Enabled = False
            Else
                txRCNNo.ReadOnly = False
                btSRcn.Enabled = True
            End If

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Blanks every container detail input, including the five status boxes, so the next selection
    ''' starts empty.
    ''' </summary>
    Private Sub EmptyField()
        cbOperator.Text = ""
        txOptName.Text = ""
        txOptBranch.Text = ""
        txGross.Text = ""
        cbGUnit.Text = ""
        txContainerNo.Text = ""
        txContainerNo_old.Text = ""
        txRemark.Text = ""
        txEseal.Text = ""
        cbLen.Text = ""
        cbHigh.Text = ""
        cbTemper.Text = ""
        txW.Text = ""
        cbISOType.Text = ""
        cbISOType.Text = ""
        cbContAction.Text = ""
        cbContMeter.Text = ""
        cbContSizeType.Text = ""
        cbContStatus.Text = ""
        cbContType.Text = ""
        cbUNNo.Text = ""
        cbIMOClass.Text = ""

        txTemperature.Text = ""
        txCommodity.Text = ""
        txOverAfter.Text = ""
        txOverFore.Text = ""
        txOverHeight.Text = ""
        txOverLeft.Text = ""
        txOverRight.Text = ""
        txStowage.Text = ""
        txStatus.Text = ""
        txStatus_bkk.Text = ""
        txStatus_lcb.Text = ""
        txStatus_md.Text = ""
        txStatus_b2b.Text = ""

        tx2Vessel.Text = ""
        tx2Voy.Text = ""
        txISOType.Text = ""
        txCnee.Text = ""
        txResponse.Text = ""


    End Sub
    ''' <summary>
    ''' Drives the drop-down from the keyboard. Key codes below 32, such as Tab, Enter and Escape,
    ''' call DropList with False. Other keys, including Space, call it with True only when the list
    ''' is not already open. The function returns no value.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As System.Windows.Forms.KeyEventArgs)
        With cbo
            If e.KeyCode < 32 Then
                DropList(cbo, False)
            Else
                If (.DroppedDown = False) Then DropList(cbo, True)
            End If
        End With
    End Function
    ''' <summary>
    ''' Runs str_sql with strWhere appended and returns the "Show" column of the first row. When no
    ''' row matches it returns "". The caller's query must alias a column as Show, and a query error
    ''' is not caught here.
    ''' </summary>
    Private Function SetCursorDDL(ByVal str_sql As String, ByVal table_name As String, ByVal strWhere As String)
        Dim strShow As String = ""
        Dim aSQL As String = str_sql & strWhere
        SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(aSQL, table_name, SqlConn)
        dt = sSQLrec.Tables(table_name)
        If dt.Rows.Count > 0 Then
            strShow = dt.Rows(0)("Show").ToString
        Else
        End If
        Conn.CloseConnection(SqlConn)
        Return strShow
    End Function

    ''' <summary>
    ''' Binds a combo box to a whole query result, showing display_name and storing value_name.
    ''' Failures are swallowed, so the combo box keeps its previous list.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            Conn.CloseConnection(SqlConn)
            With cb_name
                ' Replacing DataSource rebuilds the items and resets the selection. This is why
                ' the drop-down handlers look up the old text first.
                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
                .DropDownWidth = 300
            End With
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Sets the combo text to display_name from the last row returned and makes that same column
    ''' the ValueMember. With no rows, the text is left unchanged.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            Dim dr As DataRow
            Dim dt As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dt = sSQLrec.Tables(table_name)
            ' Each row overwrites the text, so only the last row's value remains.
            For Each dr In dt.Rows
                cb_name.Text = dr(display_name).ToString
            Next
            With cb_name
                .ValueMember = display_name
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Copies display_name into the combo text and value_name into txt_name from the last row
    ''' returned. With no rows, both controls are left unchanged and errors are swallowed.
    ''' </summary>
    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal txt_name As TextBox, ByVal value_name As String)
        Try
            Dim dr As DataRow
            Dim dt As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dt = sSQLrec.Tables(table_name)
            For Each dr In dt.Rows
                cb_name.Text = dr(display_name).ToString
                txt_name.Text = dr(value_name).ToString
            Next

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Shows the rack detail group box. btCloseSub hides it again.
    ''' </summary>
    Private Sub btRackDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRackDetail.Click
        gbRack.Visible = True
    End Sub

    Private Sub btCloseSub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCloseSub.Click
        gbRack.Visible = False
    End Sub

    ''' <summary>
    ''' Loads the container action list when the combo opens. If a value was already chosen, that
    ''' entry is reselected after the list is rebound.
    ''' </summary>
    Private Sub cbContAction_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbContAction.DropDown
        Dim str_sql As String = ""
        Dim strShow As String
        Dim intIndexcbContAction As Integer
        If cbContAction.Text = "" Then
            str_sql = " Select CONTAINER_ACTION_DESC as Show,CONTAINER_ACTION_CODE  from container_action "
            Set_Dropdown(str_sql, "container_action", cbContAction, "Show", "CONTAINER_ACTION_CODE")
        Else
            str_sql = " Select CONTAINER_ACTION_DESC as Show,CONTAINER_ACTION_CODE  from container_action "
            strShow = ""
            ' The description of the current code is fetched before rebinding, because rebinding
            ' discards the current SelectedValue.
            strShow = SetCursorDDL(str_sql, "tbl_Port", " Where CONTAINER_ACTION_CODE = '" & Replace(Convert.ToString(cbContAction.SelectedValue), "'", "''") & "'")

            Set_Dropdown(str_sql, "container_action", cbContAction, "Show", "CONTAINER_ACTION_CODE")
            ' When the list has more than two items, the search starts after index 1 and wraps
            ' around; otherwise it starts at the top.
            intIndexcbContAction = cbContAction.FindStringExact(strShow, If(cbContAction.Items.Count > 2, 1, -1))
            ' Only a match above index 0 is applied, so a previous selection equal to the first
            ' item is not restored.
            If intIndexcbContAction > 0 Then cbContAction.SelectedIndex = intIndexcbContAction
        End If
    End Sub

    Private Sub cbContAction_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbContAction.KeyDown
        DDLshowlist(cbContAction, e)
    End Sub

    ''' <summary>
    ''' Same load-and-reselect pattern for container material, keyed on material_code.
    ''' </summary>
    Private Sub cbContMeter_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbContMeter.DropDown
        Dim str_sql As String = ""
        Dim strShow As String
        Dim intIndexcbContMeter As Integer
        If cbContMeter.Text = "" Then
            str_sql = " Select material_name as Show,material_code  from container_material "
            Set_Dropdown(str_sql, "container_material", cbContMeter, "Show", "material_code")
        Else
            str_sql = " Select material_name as Show,material_code  from container_material "
            strShow = ""
            strShow = SetCursorDDL(str_sql, "tbl_Port", " Where material_code = '" & Replace(Convert.ToString(cbContMeter.SelectedValue), "'", "''") & "'")

            Set_Dropdown(str_sql, "container_material", cbContMeter, "Show", "material_code")
            intIndexcbContMeter = cbContMeter.FindStringExact(strShow, If(cbContMeter.Items.Count > 2, 1, -1))
            If intIndexcbContMeter > 0 Then cbContMeter.SelectedIndex = intIndexcbContMeter
        End If
    End Sub

    Private Sub cbContMeter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbContMeter.KeyDown
        DDLshowlist(cbContMeter, e)
    End Sub

    ''' <summary>
    ''' Container status entries are keyed by seq_no, which is the same key baplie_bl_edi stores in
    ''' container_status_seq.
    ''' </summary>
    Private Sub cbContStatus_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbContStatus.DropDown
        Dim str_sql As String = ""
        Dim strShow As String
        Dim intIndexcbContStatus As Integer
        If cbContStatus.Text = "" Then
            str_sql = " Select STATUS_DESC as Show,STATUS,seq_no  from container_status "
            Set_Dropdown(str_sql, "container_status", cbContStatus, "Show", "seq_no")
        Else
            str_sql = " Select STATUS_DESC as Show,STATUS,seq_no  from container_status "
            strShow = ""
            strShow = SetCursorDDL(str_sql, "tbl_Port", " Where seq_no = '" & Replace(Convert.ToString(cbContStatus.SelectedValue), "'", "''") & "'")

            Set_Dropdown(str_sql, "container_status", cbContStatus, "Show", "seq_no")
            intIndexcbContStatus = cbContStatus.FindStringExact(strShow, If(cbContStatus.Items.Count > 2, 1, -1))
            If intIndexcbContStatus > 0 Then cbContStatus.SelectedIndex = intIndexcbContStatus
        End If
    End Sub

    Private Sub cbContStatus_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbContStatus.KeyDown
        DDLshowlist(cbContStatus, e)
    End Sub

    ''' <summary>
    ''' Same load-and-reselect pattern for container type, keyed on CONTAINER_TYPE_CODE.
    ''' </summary>
    Private Sub cbContType_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbContType.DropDown
        Dim str_sql As String = ""
        Dim strShow As String
        Dim intIndexcbContType As Integer
        If cbContType.Text = "" Then
            str_sql = " Select CONTAINER_TYPE_DESC as Show ,CONTAINER_TYPE_CODE  from container_type "
            Set_Dropdown(str_sql, "container_type", cbContType, "Show", "CONTAINER_TYPE_CODE")
        Else
            str_sql = " Select CONTAINER_TYPE_DESC as Show ,CONTAINER_TYPE_CODE  from container_type "
            strShow = ""
            strShow = SetCursorDDL(str_sql, "tbl_Port", " Where CONTAINER_TYPE_CODE = '" & Replace(Convert.ToString(cbContType.SelectedValue), "'", "''") & "'")

            Set_Dropdown(str_sql, "container_type", cbContType, "Show", "CONTAINER_TYPE_CODE")
            intIndexcbContType = cbContType.FindStringExact(strShow, If(cbContType.Items.Count > 2, 1, -1))
            If intIndexcbContType > 0 Then cbContType.SelectedIndex = intIndexcbContType
        End If
    End Sub

    Private Sub cbContType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbContType.KeyDown
        DDLshowlist(cbContType, e)
    End Sub

    ''' <summary>
    ''' The gross unit combo gets only keyboard drop-down handling here; no list is loaded for it on
    ''' drop-down.
    ''' </summary>
    Private Sub cbGUnit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbGUnit.KeyDown
        DDLshowlist(cbGUnit, e)
    End Sub

    ''' <summary>
    ''' Loads ship agents that have a tax id. The reselect step matches the typed Text against
    ''' tax_id rather than SelectedValue, and appends " and " because the base query already has a
    ''' WHERE clause.
    ''' </summary>
    Private Sub cbOperator_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOperator.DropDown
        Dim str_sql As String = ""
        Dim strShow As String
        Dim intIndexcbOperator As Integer
        If cbOperator.Text = "" Then
            str_sql = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            Set_Dropdown(str_sql, "shipagent", cbOperator, "Show", "tax_id")
        Else
            str_sql = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            strShow = ""
            strShow = SetCursorDDL(str_sql, "tbl_Port", " and tax_id = '" & Replace(cbOperator.Text, "'", "''") & "'")

            Set_Dropdown(str_sql, "shipagent", cbOperator, "Show", "tax_id")
            intIndexcbOperator = cbOperator.FindStringExact(strShow, If(cbOperator.Items.Count > 2, 1, -1))
            If intIndexcbOperator > 0 Then cbOperator.SelectedIndex = intIndexcbOperator
        End If
    End Sub

    Private Sub cbOperator_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbOperator.KeyDown
        DDLshowlist(cbOperator, e)
    End Sub

    ''' <summary>
    ''' When focus leaves a combo with a bound value, the tax id is re-read through Set_Dropdown2,
    ''' which writes that tax id into the combo text. An empty combo clears the operator name.
    ''' </summary>
    Private Sub cbOperator_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOperator.Leave
        If cbOperator.Text <> "" Then
            If IsDBNull(cbOperator.SelectedValue) Or cbOperator.SelectedValue = Nothing Then

            Else
                Dim str_sql As String = ""
                str_sql = " Select tax_id from shipagent where tax_id = '" & Replace(cbOperator.SelectedValue.ToString(), "'", "''") & "'"
                Set_Dropdown2(str_sql, "shipagent", cbOperator, "tax_id")
            End If
        Else
            txOptName.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Whenever a real tax id is selected, the operator name and branch boxes are filled from
    ''' shipagent. If several rows share the tax id, the last one wins. A blank or DBNull value
    ''' changes nothing.
    ''' </summary>
    Private Sub cbOperator_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOperator.SelectedValueChanged
        Dim strSql As String = ""
        Dim ds As New DataSet
        Dim dt As New DataTable
        If cbOperator.Text <> "" Then
            If IsDBNull(cbOperator.SelectedValue) OrElse Convert.ToString(cbOperator.SelectedValue) = vbNullString Then

            Else
                strSql = " Select shipagent_code,shipagent_name ,shipagent_branch  from shipagent Where tax_id = '" & Replace(cbOperator.SelectedValue.ToString(), "'", "''") & "'"

                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(strSql, "Type", SqlConn)
                dt = ds.Tables("Type")
                For Each row In dt.Rows
                    txOptName.Text = row("shipagent_name").ToString
                    txOptBranch.Text = row("shipagent_branch").ToString
                Next
                Conn.CloseConnection(SqlConn)
            End If
        End If
    End Sub

End Class
