' Fills the customs-report form for one reference number from header table cusrep_edi, the
' shipagent table and detail table cusrep_det_edi, then turns stored codes into descriptions
' through lookup tables bound to combo boxes. The load routine calls the Set_Dropdown helpers once
' per looked-up code, and each helper runs its own query. Most routines here share the form-level
' fields SqlConn and sSQLrec: each opens a connection through Conn, queries, then closes it, so
' SqlConn is overwritten on every call. The validators check a port code, weight unit or berth
' number and treat an empty value as valid.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared


Partial Public Class frmCusrep
    Inherits System.Windows.Forms.Form

#Region " Additional Windows Functions "

    ''' <summary>
    ''' Puts the stored report for refNo into the form's controls. Every value placed into SQL text
    ''' has its single quotes doubled, so a value such as O'Neil stays inside its string literal. If
    ''' no header row matches, no field is filled and only the focus move at the end takes effect.
    ''' </summary>
    Private Sub SetDataToUI(ByVal refNo As String)
        Dim ssql As String
        Dim Tds As New DataSet
        Dim T As New DataTable
        Dim strWhere As String
        Dim Tds2 As DataSet
        Dim T2 As DataTable
        'Retrieve header table
        ssql = " Select * from cusrep_edi Where reference_no = '" & Replace(refNo, "'", "''") & "'"

        ' The header result is read before the connection is closed, so the lookups below can each
        ' open their own connection.
        SqlConn = Conn.OpenConnection("")
        Tds = Conn.SelectDataset(ssql, "cusrep_edi", SqlConn)
        T = Tds.Tables("cusrep_edi")
        Conn.CloseConnection(SqlConn)

        ' strWhere does not hold a WHERE clause here; it holds a complete SELECT statement that is
        ' passed to the lookup helpers.
        For Each dr In T.Rows
            strWhere = ""
            ''Show header
            txRefno.Text = dr("reference_no").ToString()
            txRCVNO.Text = dr("received_ctrn_no").ToString()
            cbCallsign.Text = dr("callsign").ToString()
            txVessel.Text = dr("vessel").ToString()
            txNational.Text = dr("nationality").ToString()

            txDead.Text = gen.FormatNumber(dr("dwt").ToString(), "1")
            txNet.Text = gen.FormatNumber(dr("nrt").ToString(), "1")
            txGross.Text = gen.FormatNumber(dr("grt").ToString(), "1")

            ' Show ship agent
            Tds2 = New DataSet
            T2 = New DataTable
            ' The ship agent is searched by tax id first; only when that finds nothing is the
            ' header's shipagent_code tried.
            ssql = " Select * from shipagent where tax_id = '" & Replace(dr("shipagent_tax_id").ToString(), "'", "''") & "'"

            SqlConn = Conn.OpenConnection("")
            Tds2 = Conn.SelectDataset(ssql, "shipagent", SqlConn)
            T2 = Tds2.Tables("shipagent")

            If T2.Rows.Count = 0 Then
                ssql = " Select * from shipagent where shipagent_code = '" & Replace(dr("shipagent_code").ToString(), "'", "''") & "'"

                ' The first connection is closed before a new one is opened for the fallback
                ' query, so only one connection is open at a time.
                Conn.CloseConnection(SqlConn)
                SqlConn = Conn.OpenConnection("")
                Tds2 = Conn.SelectDataset(ssql, "shipagent", SqlConn)
                T2 = Tds2.Tables("shipagent")
            End If


            ' Tax id and branch come from the header row, not from the agent row, so the header's
            ' values take priority.
            txShipId.Text = dr("shipagent_tax_id").ToString()
            txShipBranch.Text = dr("shipagent_branch").ToString()

            ' When several agent rows match, the last row's name wins. The agent branch fills the
            ' field only while the header branch is blank, so the first agent row with a non-blank
            ' branch supplies it.
            For Each dr2 In T2.Rows
                txShipName.Text = dr2("shipagent_name").ToString()
                If Trim(txShipBranch.Text) = "" Then
                    txShipBranch.Text = dr2("shipagent_branch").ToString()
                End If
            Next

            Conn.CloseConnection(SqlConn)


            'Arrival inland transport information
            strWhere = " Select processing_desc,processing_indicator  from processing_indicator where processing_indicator = '" & Replace(dr("processing_indicator").ToString(), "'", "''") & "'"
            ' Binding the one-row lookup result makes the combo show processing_desc while its
            ' SelectedValue holds the stored code.
            Call Set_Dropdown(strWhere, "tblprocessing_indicator", cbProcess, "processing_desc", "processing_indicator")

            strWhere = " Select type_desc ,type_of_transport  from type_of_transport where type_of_transport = '" & Replace(dr("type_of_transport").ToString(), "'", "''") & "'"
            ' The transport type is bound with the code as both display and value. Set_Dropdown3
            ' then puts the code in the combo's text and the description in txTypeTran.
            Call Set_Dropdown(strWhere, "type_of_transport", cbTypeTran, "type_of_transport", "type_of_transport")
            Call Set_Dropdown3(strWhere, "type_of_transport", cbTypeTran, "type_of_transport", txTypeTran, "type_desc")

            strWhere = " Select trans_desc ,trans_code  from mode_of_transport where trans_code = '" & Replace(dr("transport_mode").ToString(), "'", "''") & "'"
            Call Set_Dropdown(strWhere, "mode_of_transport", cbModTran, "trans_desc", "trans_code")

            txMaster.Text = dr("master_name").ToString()
            txShipIMO.Text = dr("shipIMO_no").ToString()
            txUserid.Text = dr("user_id").ToString()

            ''Retrieve details table
            Dim Tds3 As New DataSet
            Dim T3 As New DataTable

            ' The detail query filters on refNo, not on the header row, so every header row loads
            ' the same details.
            ssql = " Select * from cusrep_det_edi Where reference_no = '" & Replace(refNo, "'", "''") & "'"

            SqlConn = Conn.OpenConnection("")
            Tds3 = Conn.SelectDataset(ssql, "cusrep_det_edi", SqlConn)
            T3 = Tds3.Tables("cusrep_det_edi")
            Conn.CloseConnection(SqlConn)

            ' Every detail row writes to the same controls, so the last row returned is the one
            ' left on screen.
            For Each dr3 In T3.Rows
                Dim Status As String = ""
                txVoy.Text = dr3("voyage").ToString()
                txPOD.Text = dr3("port_of_discharge").ToString()
                If Not IsDBNull(dr3("next_port").ToString) Then
                    txNextport.Text = dr3("next_port").ToString()
                End If

                txLastport.Text = dr3("last_port").ToString()
                If Not IsDBNull(dr3("ad_no").ToString) Then
                    txBerthNo.Text = dr3("ad_no").ToString()
                End If

                ''Retrieve other info
                dtpArrival.Value = dr3("arrival_date").ToString()
                dtpBerth.Value = dr3("ad_date").ToString()

                ''Retrieve unit
                txGWeight.Text = gen.FormatNumber(dr3("gwt").ToString(), "1")
                cbUnit.Text = dr3("unit_of_wt").ToString()

                ''Retrieve Bill or Lading
                txMBLNo.Text = dr3("no_mbl").ToString()
                txHBLNo.Text = dr3("no_hbl").ToString()
                txContNo.Text = dr3("no_container").ToString()

                ''Retrieve message
                strWhere = " Select message_desc ,message_function  from message_function where  message_function = '" & Replace(dr3("message_function").ToString(), "'", "''") & "'"
                Call Set_Dropdown(strWhere, "message_function", cbMessage, "message_desc", "message_function")

                ''Retrieve flag status for LP
                If dr3("flag_accept").ToString() = "A" Then
                    Status = "Accept"
                ElseIf dr3("flag_accept").ToString() = "O" Then
                    Status = "Accept Original"
                ElseIf dr3("flag_accept").ToString() = "S" Then
                    Status = "Send"
                ElseIf dr3("flag_accept").ToString() = "E" Then
                    Status = "Error"
                ElseIf dr3("flag_accept").ToString() = "C" Then
                    Status = "Cancel"
                ElseIf dr3("flag_accept").ToString() = "R" Then
                    Status = "Resend"
                Else
                    'No flag
                    Status = "New"
                End If

                txStatus.Text = Status


                ''Retrieve flag status for BKK    
                If dr3("flag_accept_bkk").ToString() = "A" Then
                    Status = "Accept"
                ElseIf dr3("flag_accept_bkk").ToString() = "O" Then
                    Status = "Accept Original"
                ElseIf dr3("flag_accept_bkk").ToString() = "S" Then
                    Status = "Send"
                ElseIf dr3("flag_accept_bkk").ToString() = "E" Then
                    Status = "Error"
                ElseIf dr3("flag_accept_bkk").ToString() = "C" Then
                    Status = "Cancel"
                ElseIf dr3("flag_accept_bkk").ToString() = "R" Then
                    Status = "Resend"
                Else
                    'No flag
                    Status = "New"
                End If

                txStatus_bkk.Text = Status


                ''Retrieve flag status for LCB    
                If dr3("flag_accept_lcb").ToString() = "A" Then
                    Status = "Accept"
                ElseIf dr3("flag_accept_lcb").ToString() = "O" Then
                    Status = "Accept Original"
                ElseIf dr3("flag_accept_lcb").ToString() = "S" Then
                    Status = "Send"
                ElseIf dr3("flag_accept_lcb").ToString() = "E" Then
                    Status = "Error"
                ElseIf dr3("flag_accept_lcb").ToString() = "C" Then
                    Status = "Cancel"
                ElseIf dr3("flag_accept_lcb").ToString() = "R" Then
                    Status = "Resend"
                Else
                    'No flag
                    Status = "New"
                End If

                txStatus_lcb.Text = Status


                ''Retrieve flag status for MD
                If dr3("flag_accept_md").ToString() = "A" Then
                    Status = "Accept"
                ElseIf dr3("flag_accept_md").ToString() = "O" Then
                    Status = "Accept Original"
                ElseIf dr3("flag_accept_md").ToString() = "S" Then
                    Status = "Send"
                ElseIf dr3("flag_accept_md").ToString() = "E" Then
                    Status = "Error"
                ElseIf dr3("flag_accept_md").ToString() = "C" Then
                    Status = "Cancel"
                ElseIf dr3("flag_accept_md").ToString() = "R" Then
                    Status = "Resend"
                Else
                    'No flag
                    Status = "New"
                End If

                txStatus_md.Text = Status


                ''Retrieve flag status for B2B
                If dr3("flag_accept_b2b").ToString() = "A" Then
                    Status = "Accept"
                ElseIf dr3("flag_accept_b2b").ToString() = "O" Then
                    Status = "Accept Original"
                ElseIf dr3("flag_accept_b2b").ToString() = "S" Then
                    Status = "Send"
                ElseIf dr3("flag_accept_b2b").ToString() = "E" Then
                    Status = "Error"
                ElseIf dr3("flag_accept_b2b").ToString() = "C" Then
                    Status = "Cancel"
                ElseIf dr3("flag_accept_b2b").ToString() = "R" Then
                    Status = "Resend"
                Else
                    'No flag
                    Status = "New"
                End If

                txStatus_b2b.Text = Status

                'Show response message
                Dim tdsResPonse As New DataSet
                Dim tResponse As New DataTable
                ' The query uses top 1 with created_date descending, so it picks only the newest
                ' VSL response from department TCD for this reference.
                ssql = " Select top 1 msg_desc from response_msg Where reference_no = '" & Replace(refNo, "'", "''") & "' and doc_type = 'VSL'" _
                     & " and DepartID = 'TCD' order by created_date desc"

                tdsResPonse = Conn.SelectDataset(ssql, "response_msg", SqlConn)
                tResponse = tdsResPonse.Tables("response_msg")
                Conn.CloseConnection(SqlConn)
                ' The box is cleared first, so a report with no response row does not keep text
                ' from the previous load.
                txResponse.Text = ""

                For Each dr4 In tResponse.Rows
                    txResponse.Text = dr4("msg_desc").ToString()
                Next

            Next

        Next

        ' Gives focus to the status box once every field has been filled.
        txStatus.Select()

        Conn.CloseConnection(SqlConn)
    End Sub

    '' SHOWLIST()
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As KeyEventArgs)
        With cbo
            If e.KeyCode < Keys.Space Then
                DropList(cbo, False)
            ElseIf Not .DroppedDown Then
                DropList(cbo, True)
            End If
        End With
    End Function

    ''' <summary>
    ''' Appends strWhere to str_sql as-is, so the caller must supply the spacing and quote escaping.
    ''' The results go into the form fields sSQLrec and dt. The function returns the Show column of
    ''' the first row, or an empty string when no row matches.
    ''' </summary>
    Private Function SetCursorDDL(ByVal str_sql As String, ByVal table_name As String, ByVal strWhere As String)
        Dim showlist As String = ""
        Dim ssql As String
        ssql = str_sql & strWhere
        SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(ssql, table_name, SqlConn)
        dt = sSQLrec.Tables(table_name)
        ' Only the first row is read; any later rows are ignored.
        If dt.Rows.Count > 0 Then
            showlist = dt.Rows(0).Item("Show").ToString
        End If
        Conn.CloseConnection(SqlConn)
        Return showlist
    End Function


    ''' <summary>
    ''' Binds cb_name to the query result so it shows display_name and returns value_name as
    ''' SelectedValue. Nothing is returned to the caller.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            Conn.CloseConnection(SqlConn)

            ' With zero rows the combo is left untouched and keeps whatever binding and text it
            ' had before.
            If sSQLrec.Tables(table_name).Rows.Count > 0 Then
                With cb_name
                    ' DataSource is set before DisplayMember and ValueMember, the order the three
                    ' properties are assigned in here.
                    .DataSource = sSQLrec.Tables(table_name)
                    .DisplayMember = display_name
                    .ValueMember = value_name
                    .DropDownWidth = 300
                    .BackColor = System.Drawing.Color.Transparent
                    .ForeColor = Color.Black
                End With
            End If

        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Does not bind the combo. It only copies display_name into the combo's text, and with several
    ''' rows the last row wins.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            Dim row As DataRow
            Dim TB As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            TB = sSQLrec.Tables(table_name)
            For Each row In TB.Rows
                cb_name.Text = row(display_name).ToString()
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    ''' <summary>
    ''' Fills both the combo text and the text box from the same row; with several rows the last
    ''' row's pair is kept. Errors are swallowed after the connection is closed.
    ''' </summary>
    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal txt_name As TextBox, ByVal value_name As String)
        Try
            Dim row As DataRow
            Dim TB As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            TB = sSQLrec.Tables(table_name)
            For Each row In TB.Rows
                cb_name.Text = row(display_name).ToString()
                txt_name.Text = row(value_name).ToString()
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    ''' <summary>
    ''' Returns True for an empty port, or when Conn.SelectData reports a count above zero for the
    ''' code in table port. Any exception returns False.
    ''' </summary>
    Private Function ValidatePort(ByVal Port As String) As Boolean
        Try
            Dim intCnt As Integer
            Dim strssql As String

            SqlConn = Conn.OpenConnection("")

            ' The connection is already open at this point even for an empty port, and it is
            ' closed on both paths.
            If Port = "" Then
                ValidatePort = True
            Else
                strssql = "Select * From port Where port_code = '" & Replace(Port, "'", "''") & "'"
                intCnt = Conn.SelectData(strssql, "cnt", SqlConn)

                If intCnt > 0 Then
                    ValidatePort = True
                Else
                    ValidatePort = False
                End If
            End If

            Conn.CloseConnection(SqlConn)

        Catch ex As Exception
            ValidatePort = False
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Checks the unit against a fixed list, ignoring case: KGM, TNE, GRM, CTM and MTQ. For example
    ''' "kgm" becomes "KGM" and passes, while "LBR" fails. An empty value passes.
    ''' </summary>
    Private Function ValidateWT(ByVal WT As String) As Boolean
        Try
            SqlConn = Conn.OpenConnection("")

            If WT = "" Then
                ValidateWT = True
            Else
                If UCase(WT) = "KGM" Or UCase(WT) = "TNE" Or UCase(WT) = "GRM" Or UCase(WT) = "CTM" Or UCase(WT) = "MTQ" Then
                    ValidateWT = True
                Else
                    ValidateWT = False
                End If
            End If

            Conn.CloseConnection(SqlConn)

        Catch ex As Exception
            ValidateWT = False
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as ValidatePort, but checks the value against BerthNo in table BerthNumber. An
    ''' empty value is valid and an exception gives False.
    ''' </summary>
    Private Function ValidateBerth(ByVal Port As String) As Boolean
        Try
            Dim intCnt As Integer
            Dim strssql As String

            SqlConn = Conn.OpenConnection("")

            If Port = "" Then
                ValidateBerth = True
            Else
                strssql = "Select * From BerthNumber Where BerthNo = '" & Replace(Port, "'", "''") & "'"
                intCnt = Conn.SelectData(strssql, "cnt", SqlConn)

                If intCnt > 0 Then
                    ValidateBerth = True
                Else
                    ValidateBerth = False
                End If
            End If

            Conn.CloseConnection(SqlConn)

        Catch ex As Exception
            ValidateBerth = False
            Conn.CloseConnection(SqlConn)
        End Try
    End Function


#End Region

End Class
