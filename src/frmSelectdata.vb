' Lets the user search EDI records of one kind and pick a reference number, which is handed back
' through sReferenceNo when the form closes. On load the kind is read from sCaseSelectVSL. That
' kind sets the window title, the base query kept in sStr, and which of two list views is shown.
' The combo boxes refill themselves from the database each time they drop down, through
' Set_Dropdown. btList_Click appends filters from the combos, voyage box and date pickers to sStr,
' runs the query and fills the visible list; btOk_Click then reads the reference number from the
' chosen row.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports eman
Public Class frmSelectdata
    ''' <summary>
    ''' Built when the form is created, from StrConn; every query in the form goes through this one
    ''' object and the shared SqlConn.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    Dim generat As New cls_generate
    ''' <summary>
    ''' Shared by Set_Dropdown and btList_Click, so each query replaces the dataset left by the
    ''' previous one.
    ''' </summary>
    Dim sSQLrec As New DataSet
    ''' <summary>
    ''' Form-level, so btList_Click keeps the last result table here and its For Each loops use dr
    ''' as their loop variable.
    ''' </summary>
    Dim dt As DataTable
    Dim dr As DataRow

    ''' <summary>
    ''' Reused for each row added to a list view; each row gets a new array and ListViewItem, so
    ''' earlier rows are not changed.
    ''' </summary>
    Dim AnyData() As String
    Dim wItem As ListViewItem

    ''' <summary>
    ''' Set once in the Load handler; every event handler branches on it to pick tables, columns and
    ''' which list view is used.
    ''' </summary>
    Dim sCaseSelect As String = ""
    ''' <summary>
    ''' Base SELECT for the current kind; btList_Click appends the WHERE/AND filters and ORDER BY to
    ''' it.
    ''' </summary>
    Dim sStr As String = ""

    ''' <summary>
    ''' Runs str_sql, then binds the combo to the table named table_name in the returned dataset,
    ''' with display and value columns. Any error is swallowed and the combo keeps its old contents.
    ''' The connection is closed on both paths, so callers need not open or close it.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            With cb_name
                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
                .DropDownWidth = 300
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Runs str_sql and sets the combo's text to display_name from the rows in turn, so the last
    ''' row wins; with no rows the text is left as it was.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            Dim dt As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dt = sSQLrec.Tables(table_name)
            For Each dr As DataRow In dt.Rows
                cb_name.Text = dr(display_name).ToString
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function


    ''' <summary>
    ''' The list views are cleared and cbRefno's value reset before the kind is chosen. Only
    ''' lsSelect is shown unless a transhipment kind switches to lsSelectT below.
    ''' </summary>
    Private Sub frmSelectdata_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FocusOnDropDown(Me)
        lsSelect.Items.Clear()
        lsSelectT.Items.Clear()
        cbRefno.SelectedValue = ""
        lsSelect.Visible = True
        lsSelectT.Visible = False

        Dim str_sql As String = ""
        ' The processing combo is first bound to the single indicator matching sProcessing. Its
        ' own DropDown handler later widens it to the full list.
        str_sql = " Select processing_desc,processing_indicator  from processing_indicator " & _
                  "Where processing_indicator = '" & Replace(sProcessing, "'", "''") & "'"
        Set_Dropdown(str_sql, "tblprocessing_indicator", cbProcess, "processing_desc", "processing_indicator")

        sCaseSelect = sCaseSelectVSL
        ' A kind that matches none of the branches leaves sStr empty and the title unchanged.
        If sCaseSelect = "VSED" Then
            Me.Text = "Select CUSREP"
            ' This join already ends in a WHERE clause, so btList_Click appends every VSED filter
            ' with " and ".
            sStr = "Select cusrep_edi.seq_no,cusrep_edi.reference_no,cusrep_det_edi.voyage, " & _
                    "cusrep_edi.callsign, cusrep_det_edi.arrival_date, cusrep_edi.processing_indicator, " & _
                    "cusrep_det_edi.port_of_discharge, cusrep_edi.shipagent_tax_id " & _
                    "From cusrep_edi,cusrep_det_edi " & _
                    "Where cusrep_edi.reference_no = cusrep_det_edi.reference_no "
        ElseIf sCaseSelect = "SAOPER" Then
            Me.Text = "Select Ship Agent Operator"
            sStr = "Select seq_no,reference_no,voyage, " & _
                     "callsign, arrival_date, processing_indicator, port_of_discharge, shipagent_tax_id " & _
                     "From mman_edi "
        ElseIf sCaseSelect = "MMAN" Then
            Me.Text = "Select Master Sea Cargo"
            sStr = "Select seq_no,reference_no,voyage, " & _
                      "callsign, arrival_date, processing_indicator, port_of_discharge, company_tax_no " & _
                      "From hman_edi "
        ElseIf sCaseSelect = "CLIS" Then
            Me.Text = "Select Container List"
            sStr = "Select seq_no,reference_no,voyage, " & _
                      "callsign, arrival_date, processing_indicator, port_of_discharge, shipagent_tax_id " & _
                      "From baplie_edi "
        ElseIf sCaseSelect = "RMMAN" Then
            Me.Text = "Select Change Manifest"
            ' The aliases give rmman_edi the same column names the other non-transhipment kinds
            ' return, so btList_Click can read them all the same way; seq_no is always blank here.
            sStr = "Select '' as seq_no,reference_no,voyage, " & _
                      "callsign, arrival_date, processing_indicator, pod_pol as port_of_discharge, company_tax_no as shipagent_tax_id " & _
                      "From rmman_edi "
        ElseIf sCaseSelect = "TSHIP" Then
            Me.Text = "Select Transhipment/Transit"
            ' Transhipment kinds return a different column set, shown in lsSelectT. This query has
            ' no WHERE, so the first filter added in btList_Click must start with " Where".
            sStr = "Select ReferenceNo as reference_no,TranshipmentType , ApplicantNameEN, ProcessingIndicator as processing_indicator " & _
                      "From tship_edi "
            ' The processing combo is unlocked and emptied so that no indicator filter applies
            ' until the user picks one.
            cbProcess.Enabled = True
            cbProcess.SelectedValue = ""
            cbProcess.Text = ""
            lsSelect.Visible = False
            lsSelectT.Visible = True
        ElseIf sCaseSelect = "TGDS" Then
            Me.Text = "Select Transition Control Message"
            sStr = "Select ReferenceNo as reference_no,TranshipmentType , ApplicantNameEN, ProcessingIndicator as processing_indicator " & _
                      "From tgds_edi "
            cbProcess.Enabled = True
            cbProcess.SelectedValue = ""
            cbProcess.Text = ""
            lsSelect.Visible = False
            lsSelectT.Visible = True
        ElseIf sCaseSelect = "TSHIPC" Then
            Me.Text = "Select Transhipment/Transit"
            ' Unlike TSHIP, this base already has a WHERE, so btList_Click appends its filters
            ' with " and ".
            sStr = "Select ReferenceNo as reference_no,TranshipmentType , ApplicantNameEN, ProcessingIndicator as processing_indicator " & _
                     "From tship_edi Where tship_dec_no is not null "
            cbProcess.Enabled = True
            cbProcess.SelectedValue = ""
            cbProcess.Text = ""
            lsSelect.Visible = False
            lsSelectT.Visible = True
        ElseIf sCaseSelect = "TGDSC" Then
            Me.Text = "Select Transition Control Message"
            sStr = "Select ReferenceNo as reference_no,TranshipmentType , ApplicantNameEN, ProcessingIndicator as processing_indicator " & _
                     "From tgds_edi where TGDS_NO is not null "
            cbProcess.Enabled = True
            cbProcess.SelectedValue = ""
            cbProcess.Text = ""
            lsSelect.Visible = False
            lsSelectT.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' The reference list is re-queried on every drop-down. The first four kinds show only records
    ''' whose processing indicator equals sProcessing; the others list every record of their table,
    ''' or only the declared ones for the C kinds.
    ''' </summary>
    Private Sub cbRefno_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbRefno.DropDown
        Dim str_sql As String = ""
        If sCaseSelect = "VSED" Then
            str_sql = "Select reference_no From cusrep_edi Where processing_indicator = '" & Replace(sProcessing, "'", "''") & "' order by reference_no"
        ElseIf sCaseSelect = "SAOPER" Then
            str_sql = "Select reference_no From mman_edi Where processing_indicator = '" & Replace(sProcessing, "'", "''") & "' order by reference_no"
        ElseIf sCaseSelect = "MMAN" Then
            str_sql = "Select reference_no From hman_edi Where processing_indicator = '" & Replace(sProcessing, "'", "''") & "' order by reference_no"
        ElseIf sCaseSelect = "CLIS" Then
            str_sql = "Select reference_no From baplie_edi Where processing_indicator = '" & Replace(sProcessing, "'", "''") & "' order by reference_no"
        ElseIf sCaseSelect = "RMMAN" Then
            str_sql = "Select reference_no From rmman_edi order by reference_no"
        ElseIf sCaseSelect = "TSHIP" Then
            str_sql = "Select ReferenceNo as reference_no From tship_edi order by ReferenceNo"
        ElseIf sCaseSelect = "TGDS" Then
            str_sql = "Select ReferenceNo as reference_no From tgds_edi order by ReferenceNo"
        ElseIf sCaseSelect = "TSHIPC" Then
            str_sql = "Select ReferenceNo as reference_no From tship_edi where tship_dec_no is not null order by ReferenceNo"
        ElseIf sCaseSelect = "TGDSC" Then
            str_sql = "Select ReferenceNo as reference_no From tgds_edi where TGDS_NO is not null order by ReferenceNo"
        End If
        ' With no matching kind, str_sql is empty; the failure is swallowed inside Set_Dropdown
        ' and the combo keeps its old list.
        Set_Dropdown(str_sql, "reference_no", cbRefno, "reference_no", "reference_no")
    End Sub

    Private Sub cbCallsign_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCallsign.DropDown
        Dim str_sql As String = ""
        ' The list shows "callsign | vessel" while the value stays the bare callsign, which
        ' btList_Click reads through SelectedValue.
        str_sql = " Select callsign+' | '+vessel as Show,callsign  from callsign "
        Set_Dropdown(str_sql, "tblPort", cbCallsign, "Show", "callsign")
    End Sub
    ''' <summary>
    ''' On leaving, the typed or chosen text is cut at the first "|", and the combo is rebound to
    ''' just that callsign so it displays the bare code.
    ''' </summary>
    Private Sub cbCallsign_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbCallsign.Leave
        Dim words As String()
        Dim str_sql As String = ""
        ' Example: "ABC | VESSEL X" gives words(0) = "ABC " with a trailing space; SQL Server
        ' ignores trailing spaces in string equality, so it still matches "ABC". Text without "|"
        ' is used whole.
        words = Split(cbCallsign.Text, "|")
        str_sql = " Select callsign as Show,callsign  from callsign " & _
                   "Where callsign = '" & Replace(words(0), "'", "''") & "'"
        Set_Dropdown(str_sql, "callsign", cbCallsign, "callsign", "callsign")
    End Sub
    ''' <summary>
    ''' Same narrowing as the Leave handler, so leaving the combo runs the lookup for both events.
    ''' </summary>
    Private Sub cbCallsign_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles cbCallsign.LostFocus
        Dim words As String()
        Dim str_sql As String = ""
        words = Split(cbCallsign.Text, "|")
        str_sql = " Select callsign as Show,callsign  from callsign " & _
                   "Where callsign = '" & Replace(words(0), "'", "''") & "'"
        Set_Dropdown(str_sql, "callsign", cbCallsign, "callsign", "callsign")
    End Sub

    Private Sub cbProcess_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbProcess.DropDown
        Dim str_sql As String = ""
        ' TSHIP and TGDS offer only indicators 24 and 28; the C kinds and all other kinds list
        ' every indicator.
        If sCaseSelect = "TSHIP" Or sCaseSelect = "TGDS" Then
            str_sql = " Select processing_desc,processing_indicator  from processing_indicator Where processing_indicator in ('24','28') "
        Else
            str_sql = " Select processing_desc,processing_indicator  from processing_indicator "
        End If
        Set_Dropdown(str_sql, "tblprocessing_indicator", cbProcess, "processing_desc", "processing_indicator")
    End Sub

    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        ' Cleared so the caller sees no selection when the form is dismissed.
        sReferenceNo = ""
        Me.Close()
    End Sub

    ''' <summary>
    ''' Requires one row selected in whichever list view the kind uses; otherwise it shows a warning
    ''' and the form stays open.
    ''' </summary>
    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click
        If sCaseSelect = "TSHIP" Or sCaseSelect = "TGDS" Or sCaseSelect = "TSHIPC" Or sCaseSelect = "TGDSC" Then
            If lsSelectT.SelectedItems.Count > 0 Then
                ' SubItems(1) is the second column, which holds reference_no in both list layouts;
                ' only the first selected row is used.
                sReferenceNo = lsSelectT.SelectedItems(0).SubItems(1).Text
                Me.Close()
            Else
                MessageBox.Show("ยังไม่ได้เลือกข้อมูล กรุณาเลือกข้อมูลที่ต้องการก่อน", "Warning !!!")
            End If
        Else
            If lsSelect.SelectedItems.Count > 0 Then
                sReferenceNo = lsSelect.SelectedItems(0).SubItems(1).Text
                Me.Close()
            Else
                MessageBox.Show("ยังไม่ได้เลือกข้อมูล กรุณาเลือกข้อมูลที่ต้องการก่อน", "Warning !!!")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets every filter; both date pickers go back to today, so a following search covers today
    ''' only unless they are changed.
    ''' </summary>
    Private Sub btClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClear.Click
        cbCallsign.SelectedValue = ""
        cbProcess.SelectedValue = ""
        cbRefno.SelectedValue = ""
        txVoy.Text = ""
        dtpArrival.Value = Today
        dtpTo.Value = Today
    End Sub
    ''' <summary>
    ''' Builds the WHERE text in sQuery step by step. For each filter, the code uses " Where" only
    ''' when the base query has none and sQuery is still empty; otherwise it uses " and". A
    ''' reference number, when given, replaces the callsign, voyage and date filters; the processing
    ''' filter is applied in either case.
    ''' </summary>
    Private Sub btList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btList.Click
        Dim sQuery As String = ""
        Dim sOrderSQL As String = ""
        Dim sSQL As String = ""
        Dim sSeq_No As String = "", sRefno As String = "", sVoy As String = "", _
        sCallsign As String = "", sArDate As String = "", sProindi As String = "", sPort As String = ""
        Dim sTaxid As String = ""
        Dim sTranshipmentType As String, sApplicantNameEN As String

        ' Any text in the reference box turns it into an exact-match filter, even if that text is
        ' not one of the listed values.
        If Not cbRefno.Text = "" Then
            If sCaseSelect = "VSED" Then
                sQuery = sQuery & " and cusrep_edi.reference_no = '" & Replace(cbRefno.Text, "'", "''") & "'"
            ElseIf sCaseSelect = "TSHIP" Or sCaseSelect = "TGDS" Then
                ' TSHIP/TGDS base queries have no WHERE, so the first condition opens it.
                If sQuery = "" Then
                    sQuery = sQuery & " Where ReferenceNo = '" & Replace(cbRefno.Text, "'", "''") & "'"
                Else
                    sQuery = sQuery & " and ReferenceNo = '" & Replace(cbRefno.Text, "'", "''") & "'"
                End If
            ElseIf sCaseSelect = "TSHIPC" Then
                If sQuery = "" Then
                    ' TSHIPC already has a WHERE in sStr, so both branches append with " and".
                    sQuery = sQuery & " and ReferenceNo = '" & Replace(cbRefno.Text, "'", "''") & "' "
                Else
                    sQuery = sQuery & " and ReferenceNo = '" & Replace(cbRefno.Text, "'", "''") & "' "
                End If
            ElseIf sCaseSelect = "TGDSC" Then
                If sQuery = "" Then
                    ' The TGDS_NO check repeats the condition already in the TGDSC base query.
                    sQuery = sQuery & " and ReferenceNo = '" & Replace(cbRefno.Text, "'", "''") & "' and TGDS_NO is not null "
                Else
                    sQuery = sQuery & " and ReferenceNo = '" & Replace(cbRefno.Text, "'", "''") & "' and TGDS_NO is not null "
                End If
            Else
                If sQuery = "" Then
                    sQuery = sQuery & " Where reference_no = '" & Replace(cbRefno.Text, "'", "''") & "'"
                Else
                    sQuery = sQuery & " and reference_no = '" & Replace(cbRefno.Text, "'", "''") & "'"
                End If
            End If
        Else
            ' Transhipment kinds without a reference number get no callsign, voyage or date
            ' filter; the order set here is replaced by the common ORDER BY below.
            If sCaseSelect = "TSHIP" Or sCaseSelect = "TGDS" Or sCaseSelect = "TSHIPC" Or sCaseSelect = "TGDSC" Then
                sOrderSQL = " Order By Referenceno desc"
            Else
                If Not cbCallsign.Text = "" Then
                    If sCaseSelect = "VSED" Then
                        ' SelectedValue is the bare callsign; Convert.ToString turns Nothing into
                        ' an empty string, which then filters for an empty callsign.
                        sQuery = sQuery & " and cusrep_edi.Callsign = '" & Replace(Convert.ToString(cbCallsign.SelectedValue), "'", "''") & "'"
                    Else
                        If sQuery = "" Then
                            sQuery = sQuery & " Where Callsign = '" & Replace(Convert.ToString(cbCallsign.SelectedValue), "'", "''") & "'"
                        Else
                            sQuery = sQuery & " and Callsign = '" & Replace(Convert.ToString(cbCallsign.SelectedValue), "'", "''") & "'"
                        End If
                    End If
                End If
                If Not txVoy.Text = "" Then
                    If sCaseSelect = "VSED" Then
                        sQuery = sQuery & " and cusrep_det_edi.voyage = '" & Replace(txVoy.Text, "'", "''") & "'"
                    Else
                        If sQuery = "" Then
                            sQuery = " Where voyage = '" & Replace(txVoy.Text, "'", "''") & "'"
                        Else
                            sQuery = sQuery & " and voyage = '" & Replace(txVoy.Text, "'", "''") & "'"
                        End If
                    End If
                End If

                ' The date range always applies for these kinds when no reference is given. It
                ' runs from the start of the From day to 23:59:59 of the To day, formatted with
                ' the invariant culture. Example: MMAN with voyage V01 and no callsign gives "
                ' Where voyage = 'V01' and (arrival_date >= 'From 00:00:00' and arrival_date <=
                ' 'To 23:59:59')".
                If sCaseSelect = "VSED" Then
                    sQuery = sQuery & " and (cusrep_det_edi.arrival_date >= '" & dtpArrival.Value.ToString("yyyy-MM-dd 00:00:00", System.Globalization.CultureInfo.InvariantCulture) & "'" & _
                                " and cusrep_det_edi.arrival_date <= '" & dtpTo.Value.ToString("yyyy-MM-dd 23:59:59", System.Globalization.CultureInfo.InvariantCulture) & "')"
                Else
                    If sQuery = "" Then
                        sQuery = " Where (arrival_date >= '" & dtpArrival.Value.ToString("yyyy-MM-dd 00:00:00", System.Globalization.CultureInfo.InvariantCulture) & "'" & _
                                " and arrival_date <= '" & dtpTo.Value.ToString("yyyy-MM-dd 23:59:59", System.Globalization.CultureInfo.InvariantCulture) & "')"
                    Else
                        sQuery = sQuery & " and (arrival_date >= '" & dtpArrival.Value.ToString("yyyy-MM-dd 00:00:00", System.Globalization.CultureInfo.InvariantCulture) & "'" & _
                                " and arrival_date <= '" & dtpTo.Value.ToString("yyyy-MM-dd 23:59:59", System.Globalization.CultureInfo.InvariantCulture) & "')"
                    End If
                End If
            End If
        End If
        ' The filter uses the combo's bound value, such as 24, rather than the description shown.
        If Not cbProcess.Text = "" Then
            If sCaseSelect = "VSED" Then
                sQuery = sQuery & " and cusrep_edi.processing_indicator = '" & Replace(cbProcess.SelectedValue.ToString, "'", "''") & "'"
            ElseIf sCaseSelect = "TSHIP" Or sCaseSelect = "TGDS" Then
                If sQuery = "" Then
                    sQuery = " Where ProcessingIndicator = '" & Replace(cbProcess.SelectedValue.ToString, "'", "''") & "'"
                Else
                    sQuery = sQuery & " and ProcessingIndicator = '" & Replace(cbProcess.SelectedValue.ToString, "'", "''") & "'"
                End If
            ElseIf sCaseSelect = "TSHIPC" Or sCaseSelect = "TGDSC" Then
                ' The C kinds already carry a WHERE in sStr, so even the first condition is
                ' appended with " and".
                If sQuery = "" Then
                    sQuery = " and ProcessingIndicator = '" & Replace(cbProcess.SelectedValue.ToString, "'", "''") & "'"
                Else
                    sQuery = sQuery & " and ProcessingIndicator = '" & Replace(cbProcess.SelectedValue.ToString, "'", "''") & "'"
                End If
            Else
                If sQuery = "" Then
                    sQuery = " Where processing_indicator = '" & Replace(cbProcess.SelectedValue.ToString, "'", "''") & "'"
                Else
                    sQuery = sQuery & " and processing_indicator = '" & Replace(cbProcess.SelectedValue.ToString, "'", "''") & "'"
                End If
            End If
        End If
        ' Every kind gets a descending order by reference number, overriding any order set
        ' earlier.
        If sCaseSelect = "VSED" Then
            sOrderSQL = " Order By cusrep_edi.Reference_no desc"
        ElseIf sCaseSelect = "TSHIP" Or sCaseSelect = "TGDS" Or sCaseSelect = "TSHIPC" Or sCaseSelect = "TGDSC" Then
            sOrderSQL = " Order By Referenceno desc"
        Else
            sOrderSQL = " Order By Reference_no desc"
        End If
        ' Example: TSHIP with reference R1 and no indicator gives the tship_edi select followed by
        ' " Where ReferenceNo = 'R1' Order By Referenceno desc".
        sSQL = sStr & sQuery & sOrderSQL

        ' Opened before the Try so that Finally closes it after the main query and after each
        ' per-row status lookup, all of which share it.
        SqlConn = Conn.OpenConnection("")
        Try
        ' The result table is named after the kind, and the next line reads it back under that
        ' name.
        sSQLrec = Conn.SelectDataset(sSQL, sCaseSelect, SqlConn)
        dt = sSQLrec.Tables(sCaseSelect)
        sSeq_No = ""
        sRefno = ""
        sVoy = ""
        sCallsign = ""
        sProindi = ""
        sArDate = ""
        sPort = ""
        sTaxid = ""

        ' Holds the status label for the current transhipment row and is reset for each row.
        Dim strRe As String = ""

        If sCaseSelect = "TSHIP" Or sCaseSelect = "TGDS" Or sCaseSelect = "TSHIPC" Or sCaseSelect = "TGDSC" Then
            lsSelectT.Items.Clear()
            ' Each transhipment row triggers its own status query on the same open connection
            ' before it is added to lsSelectT.
            For Each dr In dt.Rows
                sRefno = dr("reference_no").ToString
                sTranshipmentType = dr("TranshipmentType").ToString
                sApplicantNameEN = dr("ApplicantNameEN").ToString
                sProindi = dr("processing_indicator").ToString

                Dim sQ As String = ""
                Dim sRecStat As New DataSet
                Dim dtStat As New DataTable
                If sCaseSelect = "TSHIP" Or sCaseSelect = "TSHIPC" Then
                    ' The status comes from the BL detail table that belongs to the kind;
                    ' reference numbers are trimmed before matching.
                    sQ = "Select distinct label_status from tship_bl_edi where ReferenceNo = '" & Replace(Trim(sRefno), "'", "''") & "'"
                ElseIf sCaseSelect = "TGDS" Or sCaseSelect = "TGDSC" Then
                    sQ = "Select distinct label_status from tgds_bl_edi where ReferenceNo = '" & Replace(Trim(sRefno), "'", "''") & "'"
                End If
                sRecStat = Conn.SelectDataset(sQ, "Stat", SqlConn)
                dtStat = sRecStat.Tables("Stat")
                strRe = ""
                ' With several distinct statuses, the last row returned wins; with none, the
                ' status stays empty.
                For Each drS As DataRow In dtStat.Rows
                    strRe = drS("label_status").ToString
                Next
                ' Single-letter codes become words; any other code is shown as stored.
                If strRe = "A" Then
                    strRe = "Accept"
                ElseIf strRe = "E" Then
                    strRe = "Error"
                ElseIf strRe = "R" Then
                    strRe = "Resend"
                ElseIf strRe = "N" Then
                    strRe = "New"
                ElseIf strRe = "C" Then
                    strRe = "Cancel"
                ElseIf strRe = "S" Then
                    strRe = "Send"
                ElseIf strRe = "U" Then
                    ' The U code is shown as the literal text "0309".
                    strRe = "0309"
                End If

                If sProindi = "24" Then
                    sProindi = "Transit"
                ElseIf sProindi = "28" Then
                    sProindi = "Transshipment"
                End If

                ' The first column is left blank; the reference number goes in the second column,
                ' where btOk_Click reads it.
                AnyData = New String() {"", sRefno, sTranshipmentType, sApplicantNameEN, sProindi, strRe}
                wItem = New ListViewItem(AnyData)
                lsSelectT.Items.Add(wItem)
            Next
        Else
            lsSelect.Items.Clear()
            ' Non-transhipment rows all share the same column names, including the RMMAN aliases
            ' set in the Load handler.
            For Each dr In dt.Rows
                sSeq_No = dr("seq_no").ToString
                sRefno = dr("reference_no").ToString
                sVoy = dr("voyage").ToString
                sCallsign = dr("callsign").ToString
                ' If the stored date cannot be converted, the error is ignored and the date is
                ' shown blank for this row.
                Try
                    ' CDate parses the stored value's text with the current culture, and the
                    ' result is shown day-first with seconds.
                    sArDate = CDate(dr("arrival_date").ToString).ToString("dd/MM/yyyy HH:mm:ss")
                Catch ex As Exception
                    sArDate = ""
                End Try

                sProindi = dr("processing_indicator").ToString
                ' Known processing codes are replaced by names; any other value is shown
                ' unchanged.
                If sProindi = "22" Then
                    sProindi = "Export"
                ElseIf sProindi = "23" Then
                    sProindi = "Import"
                ElseIf sProindi = "24" Then
                    sProindi = "Transit"
                ElseIf sProindi = "28" Then
                    sProindi = "Transshipment"
                End If
                sPort = dr("port_of_discharge").ToString

                ' Only MMAN returns company_tax_no under its own name; RMMAN renames it to
                ' shipagent_tax_id, so RMMAN takes the Else branch.
                If sCaseSelect = "MMAN" Then
                    sTaxid = dr("company_tax_no").ToString
                Else
                    sTaxid = dr("shipagent_tax_id").ToString
                End If

                ' Column order matches lsSelect: sequence, reference, voyage, callsign,
                ' processing, arrival, port, tax id.
                AnyData = New String() {sSeq_No, sRefno, sVoy, sCallsign, sProindi, sArDate, sPort, sTaxid}
                wItem = New ListViewItem(AnyData)
                lsSelect.Items.Add(wItem)
            Next
        End If
        Finally
            ' Runs whether the query and list fill succeed or throw.
            Conn.CloseConnection(SqlConn)
        End Try

    End Sub
End Class
