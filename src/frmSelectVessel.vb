' Vessel picker dialog that lists vessel_edi rows joined to callsign and returns the chosen row's
' seq_no through sSeq. On load a mode string from modGParam picks a base query (sStr) and may lock
' the processing indicator to sProcessing. btList then appends one AND clause per filled filter,
' runs the query and fills lsVessel, looking up each row's ship agent tax id along the way. sStr
' and sCaseSelect are set only in the Load handler, so the list button relies on Load having run.
' Every query shares modGParam.SqlConn, which each method opens and closes through Conn.
Imports System.Data.Odbc
Public Class frmSelectVessel
    ''' <summary>
    ''' Every query opens and closes the shared modGParam.SqlConn through this instance.
    ''' </summary>
    Dim Conn As New Cls_connection(modGParam.StrConn)
    Dim generat As New cls_generate
    Dim sSQLrec As New DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    Dim AnyData() As String
    Dim wItem As ListViewItem
    
    ''' <summary>
    ''' Mode string copied from modGParam on load, and also used as the table name for the list
    ''' query's DataSet.
    ''' </summary>
    Dim sCaseSelect As String = ""
    ''' <summary>
    ''' Base SELECT that already ends in a WHERE condition, so btList can add clauses that each
    ''' start with " and".
    ''' </summary>
    Dim sStr As String = ""
    ''' <summary>
    ''' Rebinds the combo box to the named table of a fresh query. Exceptions are swallowed after
    ''' the connection is closed, so a failed query shows no message. The Function returns no value.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
        Try
            modGParam.SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, modGParam.SqlConn)
            With cb_name
                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
                .DropDownWidth = 300
            End With
            Conn.CloseConnection(modGParam.SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(modGParam.SqlConn)
        End Try
    End Function
    ''' <summary>
    ''' Sets the combo text to the display column of each returned row in turn, so the last row wins
    ''' and an empty result leaves the text unchanged.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            Dim dt As New DataTable
            modGParam.SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, modGParam.SqlConn)
            dt = sSQLrec.Tables(table_name)
            For Each dr As DataRow In dt.Rows
                cb_name.Text = dr(display_name).ToString
            Next
            Conn.CloseConnection(modGParam.SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(modGParam.SqlConn)
        End Try
    End Function

    Private Sub cbCallsign_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCallsign.DropDown
        Dim str_sql As String = ""
        ' The list is re-queried every time it drops down. Show joins callsign and vessel as
        ' "callsign | vessel", while the bound value stays the bare callsign.
        str_sql = " Select callsign+' | '+vessel as Show,callsign  from callsign "
        Set_Dropdown(str_sql, "tblPort", cbCallsign, "Show", "callsign")
    End Sub

    Private Sub cbProcess_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbProcess.DropDown
        Dim str_sql As String = ""
        str_sql = " Select processing_desc,processing_indicator  from processing_indicator "
        Set_Dropdown(str_sql, "tblprocessing_indicator", cbProcess, "processing_desc", "processing_indicator")
    End Sub

    Private Sub btList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btList.Click
        Dim sWhere As String = ""
        Dim sSeq_No As String = ""
        Dim sVoyage As String = ""
        Dim sCallsign As String = ""
        Dim sProindi As String = ""
        Dim sDate As String = ""
        Dim sportD As String = ""
       
        Dim sl_SqlTaxid As String = ""
       
        Dim sSQL As String = ""
        Dim sTaxid As String = ""

        ' Each non-empty filter adds one AND clause, and single quotes are doubled so the value
        ' stays inside its SQL literal.
        If txVessel.Text <> "" Then
            sWhere = sWhere & " and Callsign.vessel like '%" & txVessel.Text.Replace("'", "''") & "%'"
        End If

        If cbCallsign.Text <> "" Then
            ' Filters on the bound value, not the typed text. Convert.ToString turns a missing
            ' selection into an empty string, which gives Callsign = ''.
            sWhere = sWhere & " and vessel_edi.Callsign = '" & Convert.ToString(cbCallsign.SelectedValue).Replace("'", "''") & "'"
        End If
        If txVoy.Text <> "" Then
            sWhere = sWhere & " and vessel_edi.voyage = '" & txVoy.Text.Replace("'", "''") & "'"
        End If

        If cbProcess.Text <> "" Then
            sWhere = sWhere & " and vessel_edi.processing_indicator = '" & cbProcess.SelectedValue.ToString.Replace("'", "''") & "'"
        End If

        ' The date range is always applied. It runs from midnight of the arrival day to 23:59:59
        ' of the To day, so both pickers on the same day give that one whole day. Invariant
        ' culture keeps the digits and calendar independent of the machine's locale.
        sWhere = sWhere & " and (vessel_edi.arrival_date >= '" & dtpArrival.Value.ToString("yyyy-MM-dd 00:00:00", System.Globalization.CultureInfo.InvariantCulture) & "' and vessel_edi.arrival_date <= '" & dtpTo.Value.ToString("yyyy-MM-dd 23:59:59", System.Globalization.CultureInfo.InvariantCulture) & "')"

        sSQL = sStr & sWhere
        ' Opened once before the Try and kept open for the per-row shipagent lookups. Finally
        ' closes it even if a query or date conversion fails.
        modGParam.SqlConn = Conn.OpenConnection("")
        Try
        ' The result table is named by sCaseSelect, so the same key has to be used to read it
        ' back.
        sSQLrec = Conn.SelectDataset(sSQL, sCaseSelect, modGParam.SqlConn)
        dt = sSQLrec.Tables(sCaseSelect)
        sSeq_No = ""
        sVoyage = ""
        sCallsign = ""
        sProindi = ""
        sDate = ""
        sportD = ""
        sTaxid = ""
        lsVessel.Items.Clear()
        For Each dr In dt.Rows

            sSeq_No = dr("seq_no").ToString
            sVoyage = dr("voyage").ToString
            sCallsign = dr("callsign").ToString
            ' The stored date goes through a string and CDate, which parses with the current
            ' culture, and is redisplayed day-first.
            sDate = CDate(dr("arrival_date").ToString).ToString("dd/MM/yyyy HH:mm:ss")
            sProindi = dr("processing_indicator").ToString
            ' Codes 22, 23, 24 and 28 become labels, and any other code is shown as stored.
            Select Case sProindi
                Case "22"
                    sProindi = "Export"
                Case "23"
                    sProindi = "Import"
                Case "24"
                    sProindi = "Transit"
                Case "28"
                    sProindi = "Transhiment"
            End Select
            sportD = dr("port_of_discharge").ToString

            Dim _ds As New DataSet
            Dim _dt As New DataTable
            ' Runs one extra query per listed row. If several shipagent rows match, the last
            ' tax_id wins. If none match, the column is blank.
            sl_SqlTaxid = " Select * from shipagent where shipagent_code = '" & dr("shipagent_code").ToString.Replace("'", "''") & "'"
            _ds = Conn.SelectDataset(sl_SqlTaxid, "shipagent", modGParam.SqlConn)
            _dt = _ds.Tables("shipagent")
            sTaxid = ""
            For Each sl_RowTaxid In _dt.Rows
                sTaxid = sl_RowTaxid("tax_id").ToString
            Next
            ' Column order has to match the list view's columns, and seq_no must stay first
            ' because btOk reads SubItems(0).
            AnyData = New String() {sSeq_No, sVoyage, sCallsign, sProindi, sDate, sportD, sTaxid}

            wItem = New ListViewItem(AnyData)
            Me.lsVessel.Items.Add(wItem)
        Next
        Finally
            Conn.CloseConnection(modGParam.SqlConn)
        End Try

    End Sub

    Private Sub btClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btClear.Click
        ' Clears the filters and sets both date pickers back to today.
        cbCallsign.SelectedValue = ""
        cbProcess.SelectedValue = ""
        txVoy.Text = ""
        txVessel.Text = ""
        dtpArrival.Value = Today
        dtpTo.Value = Today
    End Sub

    ''' <summary>
    ''' The mode decides which column must be null. VSL uses c_select, SAOPER uses mman_tran, MMAN
    ''' uses hman_tran and CLIS uses baplie_tran. These four modes also fix the processing indicator
    ''' to sProcessing and disable that combo. Any other mode lists all indicators and leaves the
    ''' combo free.
    ''' </summary>
    Private Sub frmSelectVessel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FocusOnDropDown(Me)
        lsVessel.Items.Clear()
        sCaseSelect = modGParam.sCaseSelectVSL
        Dim str_sql As String = ""
        Dim sProcLiteral As String = ""
        ' If sProcessing is Nothing, the literal stays empty, and the query matches
        ' processing_indicator = ''.
        If sProcessing IsNot Nothing Then
            sProcLiteral = sProcessing.ToString.Replace("'", "''")
        End If
        
            If sCaseSelect = "VSL" Then
                sStr = "Select vessel_edi.* From vessel_edi,callsign Where c_select is null and vessel_edi.callsign = callsign.callsign and vessel_edi.processing_indicator = '" & sProcLiteral & "'"
                str_sql = " Select processing_desc,processing_indicator  from processing_indicator Where processing_indicator = '" & sProcLiteral & "'"
                Set_Dropdown(str_sql, "tblprocessing_indicator", cbProcess, "processing_desc", "processing_indicator")
                cbProcess.Enabled = False
            ElseIf sCaseSelect = "SAOPER" Then
                sStr = "Select vessel_edi.* From vessel_edi,callsign where mman_tran is null and vessel_edi.callsign = callsign.callsign and vessel_edi.processing_indicator = '" & sProcLiteral & "'"
                str_sql = " Select processing_desc,processing_indicator  from processing_indicator Where processing_indicator = '" & sProcLiteral & "'"
                Set_Dropdown(str_sql, "tblprocessing_indicator", cbProcess, "processing_desc", "processing_indicator")
                cbProcess.Enabled = False
            ElseIf sCaseSelect = "MMAN" Then
                sStr = "Select vessel_edi.* From vessel_edi,callsign where hman_tran is null and vessel_edi.callsign = callsign.callsign and vessel_edi.processing_indicator = '" & sProcLiteral & "'"
                str_sql = " Select processing_desc,processing_indicator  from processing_indicator Where processing_indicator = '" & sProcLiteral & "'"
                Set_Dropdown(str_sql, "tblprocessing_indicator", cbProcess, "processing_desc", "processing_indicator")
                cbProcess.Enabled = False
            ElseIf sCaseSelect = "CLIS" Then
                sStr = "Select vessel_edi.* From vessel_edi,callsign where baplie_tran is null and vessel_edi.callsign = callsign.callsign and vessel_edi.processing_indicator = '" & sProcLiteral & "'"
                str_sql = " Select processing_desc,processing_indicator  from processing_indicator Where processing_indicator = '" & sProcLiteral & "'"
                Set_Dropdown(str_sql, "tblprocessing_indicator", cbProcess, "processing_desc", "processing_indicator")
                cbProcess.Enabled = False
            Else
                sStr = "Select vessel_edi.* From vessel_edi,callsign where vessel_edi.callsign = callsign.callsign "
                str_sql = " Select processing_desc,processing_indicator  from processing_indicator "
                Set_Dropdown(str_sql, "tblprocessing_indicator", cbProcess, "processing_desc", "processing_indicator")
                cbProcess.Enabled = True
            End If

  
    End Sub

    ''' <summary>
    ''' Keeps the text before the first "|" and rebinds the combo to that single callsign, so
    ''' SelectedValue becomes the bare callsign used by btList. Text that matches nothing leaves an
    ''' empty list.
    ''' </summary>
    Private Sub cbCallsign_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCallsign.Leave
        Dim str_sql As String = ""
        Dim sep As String() = Split(cbCallsign.Text, "|")
        str_sql = " Select callsign as Show,callsign  from callsign Where callsign = '" & sep(0).Replace("'", "''") & "'"
        Set_Dropdown(str_sql, "callsign", cbCallsign, "callsign", "callsign")
    End Sub

    ''' <summary>
    ''' Does the same work as the Leave handler, so leaving the combo runs this query twice.
    ''' </summary>
    Private Sub cbCallsign_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCallsign.LostFocus
        Dim str_sql As String = ""
        Dim sep As String() = Split(cbCallsign.Text, "|")
        str_sql = " Select callsign as Show,callsign  from callsign Where callsign = '" & sep(0).Replace("'", "''") & "'"
        Set_Dropdown(str_sql, "callsign", cbCallsign, "callsign", "callsign")
    End Sub

    Private Sub btClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btClose.Click
        ' An empty sSeq tells the caller that nothing was chosen.
        sSeq = ""
        Me.Close()
    End Sub

    Private Sub btOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOk.Click
        ' Only the first selected row counts. With no selection a warning is shown and the dialog
        ' stays open.
        If lsVessel.SelectedItems.Count > 0 Then
            sSeq = lsVessel.SelectedItems(0).SubItems(0).Text
            Me.Close()
        Else
            MessageBox.Show("ยังไม่ได้เลือกข้อมูล กรุณาเลือกข้อมูลที่ต้องการก่อน", "Warning !!!")
        End If
    End Sub
End Class
