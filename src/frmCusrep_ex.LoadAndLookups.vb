' Fills the vessel report form for one reference number and provides the lookup and validation
' helpers it uses. SetDataToUI reads the header row, finds the ship agent by tax id and falls back
' to the agent code, then loads the detail rows. It turns each single-letter status flag into a
' word and shows the newest response message. The Set_Dropdown helpers either bind a lookup query
' to a combo box or copy its values into a combo box and a text box. The Validate functions check
' a port, a weight unit or a berth value. Every helper opens its connection into the shared
' SqlConn field and closes it again, and query results land in the shared sSQLrec field, so each
' call overwrites what the previous one left there.
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop

Partial Public Class frmCusrep_ex
    Inherits Form

#Region "MEthod"
    ''' <summary>
    ''' Every key value is put into SQL with its single quotes doubled, so a name like O'Neil
    ''' matches literally. If no header row matches, the loop never runs and the controls keep
    ''' whatever they showed before. If several rows match, each one overwrites the same controls
    ''' and the last one stays visible.
    ''' </summary>
    Private Sub SetDataToUI(ByVal refNo As String)
        Dim dts As New DataSet
        Dim dt As New DataTable
        Dim str_sql As String = " Select * from cusrep_edi Where reference_no = '" & Replace(refNo, "'", "''") & "'"
        SqlConn = Conn.OpenConnection()
        dts = Conn.SelectDataset(str_sql, "cusrep_edi", SqlConn)
        dt = dts.Tables("cusrep_edi")
        Conn.CloseConnection(SqlConn)
        For Each dr In dt.Rows
            Dim strWhere As String = ""
            txRefno.Text = dr("reference_no").ToString
            txRCVNO.Text = dr("received_ctrn_no").ToString
            cbCallsign.Text = dr("callsign").ToString
            txVessel.Text = dr("vessel").ToString
            txNational.Text = dr("nationality").ToString
            ' The three tonnage figures go through gen.FormatNumber with the argument "1", and so
            ' does the gross weight further down, so all four display the same way.
            txDead.Text = gen.FormatNumber(dr("dwt").ToString, "1")
            txNet.Text = gen.FormatNumber(dr("nrt").ToString, "1")
            txGross.Text = gen.FormatNumber(dr("grt").ToString, "1")

            Dim ds As New DataSet
            Dim dt1 As New DataTable
            ' The agent lookup tries the tax id first. The shipagent_code query runs only when the
            ' tax id matches zero rows, so when the tax id is found the code is ignored.
            Dim str_sql1 As String = " Select * from shipagent where tax_id = '" & Replace(dr("shipagent_tax_id").ToString, "'", "''") & "'"
            SqlConn = Conn.OpenConnection()
            ds = Conn.SelectDataset(str_sql1, "shipagent", SqlConn)
            dt1 = ds.Tables("shipagent")
            If dt1.Rows.Count = 0 Then
                str_sql1 = " Select * from shipagent where shipagent_code = '" & Replace(dr("shipagent_code").ToString, "'", "''") & "'"
                SqlConn = Conn.OpenConnection()
                ds = Conn.SelectDataset(str_sql1, "shipagent", SqlConn)
                dt1 = ds.Tables("shipagent")
            End If
            ' The tax id and branch always come from the header row. The agent table fills the
            ' branch only when the header's branch is blank after Trim. The agent name always
            ' comes from the lookup, and if several agent rows match, the last one's name remains.
            txShipId.Text = dr("shipagent_tax_id").ToString
            txShipBranch.Text = dr("shipagent_branch").ToString
            For Each dr1 As Object In dt1.Rows
                txShipName.Text = dr1("shipagent_name").ToString
                If Trim(txShipBranch.Text) = "" Then
                    txShipBranch.Text = dr1("shipagent_branch").ToString
                End If
            Next
            Conn.CloseConnection(SqlConn)

            ' Each lookup query selects only the row for the stored code, so the combo box is
            ' bound to a one-item list that shows the description and carries the code as its
            ' value. If the code is not found, Set_Dropdown leaves the combo box unchanged.
            strWhere = " Select processing_desc,processing_indicator  from processing_indicator where processing_indicator = '" & Replace(dr("processing_indicator").ToString, "'", "''") & "'"
            Call Set_Dropdown(strWhere, "tblprocessing_indicator", cbProcess, "processing_desc", "processing_indicator")

            strWhere = " Select type_desc ,type_of_transport  from type_of_transport where type_of_transport = '" & Replace(dr("type_of_transport").ToString, "'", "''") & "'"
            ' The combo box is first bound with the code as both its display and its value.
            ' Set_Dropdown3 then reruns the same query, writes the code into the combo text and
            ' puts type_desc into txTypeTran, so the readable name appears beside the code.
            Call Set_Dropdown(strWhere, "type_of_transport", cbTypeTran, "type_of_transport", "type_of_transport")
            Call Set_Dropdown3(strWhere, "type_of_transport", cbTypeTran, "type_of_transport", txTypeTran, "type_desc")

            strWhere = " Select trans_desc ,trans_code  from mode_of_transport where trans_code = '" & Replace(dr("transport_mode").ToString, "'", "''") & "'"
            Call Set_Dropdown(strWhere, "mode_of_transport", cbModTran, "trans_desc", "trans_code")
            txMaster.Text = dr("master_name").ToString
            txShipIMO.Text = dr("shipIMO_no").ToString
            txUserid.Text = dr("user_id").ToString
            Dim dts1 As New DataSet
            Dim dt1_1 As New DataTable
            ' The detail rows are queried again for every header row. Each detail row overwrites
            ' the voyage, port, date, weight and count controls, so the last row returned is the
            ' one left on screen.
            Dim Sql1_1 As String = " Select * from cusrep_det_edi Where reference_no = '" & Replace(refNo, "'", "''") & "'"
            SqlConn = Conn.OpenConnection()
            dts1 = Conn.SelectDataset(Sql1_1, "cusrep_det_edi", SqlConn)
            dt1_1 = dts1.Tables("cusrep_det_edi")
            Conn.CloseConnection(SqlConn)
            For Each dr1_1 As Object In dt1_1.Rows
                Dim Status As String
                Status = ""

                txVoy.Text = dr1_1("voyage").ToString
                txPOD.Text = dr1_1("port_of_discharge").ToString
                If IsDBNull(dr1_1("next_port").ToString) = False Then
                    txNextport.Text = dr1_1("next_port").ToString
                End If
                txLastport.Text = dr1_1("last_port").ToString
                If IsDBNull(dr1_1("ad_no").ToString) = False Then
                    txBerthNo.Text = dr1_1("ad_no").ToString
                End If
                ' The dates are converted from their text form. A null column gives empty text,
                ' and CDate raises InvalidCastException on it, which nothing in this method
                ' catches.
                dtpArrival.Value = CDate(dr1_1("arrival_date").ToString)
                dtpBerth.Value = CDate(dr1_1("ad_date").ToString)
                txGWeight.Text = gen.FormatNumber(dr1_1("gwt").ToString, "1")
                cbUnit.Text = dr1_1("unit_of_wt").ToString
                txMBLNo.Text = dr1_1("no_mbl").ToString
                txHBLNo.Text = dr1_1("no_hbl").ToString
                txContNo.Text = dr1_1("no_container").ToString

                strWhere = " Select message_desc ,message_function  from message_function where " & _
                " message_function = '" & Replace(dr1_1("message_function").ToString, "'", "''") & "'"
                Call Set_Dropdown(strWhere, "message_function", cbMessage, "message_desc", "message_function")

                ' The flag letters map as follows: A is Accept, O is Accept Original, S is Send, E
                ' is Error, C is Cancel and R is Resend. Any other value shows New, including an
                ' empty or null column. The comparison is case-sensitive, so "a" also shows New.
                If dr1_1("flag_accept").ToString = "A" Then
                    Status = "Accept"
                ElseIf dr1_1("flag_accept").ToString = "O" Then
                    Status = "Accept Original"
                ElseIf dr1_1("flag_accept").ToString = "S" Then
                    Status = "Send"
                ElseIf dr1_1("flag_accept").ToString = "E" Then
                    Status = "Error"
                ElseIf dr1_1("flag_accept").ToString = "C" Then
                    Status = "Cancel"
                ElseIf dr1_1("flag_accept").ToString = "R" Then
                    Status = "Resend"
                Else
                    Status = "New"
                End If
                txStatus.Text = Status

                ' The same mapping is repeated for the bkk, lcb, md and b2b flags, each written to
                ' its own box. Status is reused, but every branch of each chain assigns it, so no
                ' earlier value carries over.
                If dr1_1("flag_accept_bkk").ToString = "A" Then
                    Status = "Accept"
                ElseIf dr1_1("flag_accept_bkk").ToString = "O" Then
                    Status = "Accept Original"
                ElseIf dr1_1("flag_accept_bkk").ToString = "S" Then
                    Status = "Send"
                ElseIf dr1_1("flag_accept_bkk").ToString = "E" Then
                    Status = "Error"
                ElseIf dr1_1("flag_accept_bkk").ToString = "C" Then
                    Status = "Cancel"
                ElseIf dr1_1("flag_accept_bkk").ToString = "R" Then
                    Status = "Resend"
                Else
                    Status = "New"
                End If
                txStatus_bkk.Text = Status

                If dr1_1("flag_accept_lcb").ToString = "A" Then
                    Status = "Accept"
                ElseIf dr1_1("flag_accept_lcb").ToString = "O" Then
                    Status = "Accept Original"
                ElseIf dr1_1("flag_accept_lcb").ToString = "S" Then
                    Status = "Send"
                ElseIf dr1_1("flag_accept_lcb").ToString = "E" Then
                    Status = "Error"
                ElseIf dr1_1("flag_accept_lcb").ToString = "C" Then
                    Status = "Cancel"
                ElseIf dr1_1("flag_accept_lcb").ToString = "R" Then
                    Status = "Resend"
                Else
                    Status = "New"
                End If
                txStatus_lcb.Text = Status

                If dr1_1("flag_accept_md").ToString = "A" Then
                    Status = "Accept"
                ElseIf dr1_1("flag_accept_md").ToString = "O" Then
                    Status = "Accept Original"
                ElseIf dr1_1("flag_accept_md").ToString = "S" Then
                    Status = "Send"
                ElseIf dr1_1("flag_accept_md").ToString = "E" Then
                    Status = "Error"
                ElseIf dr1_1("flag_accept_md").ToString = "C" Then
                    Status = "Cancel"
                ElseIf dr1_1("flag_accept_md").ToString = "R" Then
                    Status = "Resend"
                Else
                    Status = "New"
                End If
                txStatus_md.Text = Status

                If dr1_1("flag_accept_b2b").ToString = "A" Then
                    Status = "Accept"
                ElseIf dr1_1("flag_accept_b2b").ToString = "O" Then
                    Status = "Accept Original"
                ElseIf dr1_1("flag_accept_b2b").ToString = "S" Then
                    Status = "Send"
                ElseIf dr1_1("flag_accept_b2b").ToString = "E" Then
                    Status = "Error"
                ElseIf dr1_1("flag_accept_b2b").ToString = "C" Then
                    Status = "Cancel"
                ElseIf dr1_1("flag_accept_b2b").ToString = "R" Then
                    Status = "Resend"
                Else
                    Status = "New"
                End If
                txStatus_b2b.Text = Status

                Dim dr2 As Object
                Dim dts2 As New DataSet
                Dim dt2 As New DataTable
                ' Top 1 ordered by created_date descending picks the newest response for this
                ' reference with doc_type VSL and DepartID TCD. The box is cleared first, so when
                ' nothing matches it is empty rather than showing an earlier reference's message.
                Dim str_sql2 As String = " Select top 1 msg_desc from response_msg Where reference_no = '" & Replace(refNo, "'", "''") & "' and doc_type = 'VSL' and DepartID = 'TCD' order by created_date desc"
                dts2 = Conn.SelectDataset(str_sql2, "response_msg", SqlConn)
                dt2 = dts2.Tables("response_msg")
                Conn.CloseConnection(SqlConn)
                txResponse.Text = ""
                For Each dr2 In dt2.Rows
                    txResponse.Text = dr2("msg_desc").ToString
                Next
            Next
        Next

        txStatus.Select()

        Conn.CloseConnection(SqlConn)
    End Sub
    ''' <summary>
    ''' This is meant for a KeyDown handler. Keys with a code below Space close the list; Tab (9),
    ''' Enter (13) and Escape (27) are all below 32. Any other key, including the arrow keys at 37
    ''' to 40, opens the list unless it is already dropped. There is no Return, so the function
    ''' yields Nothing.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As KeyEventArgs)
        With cbo
            If e.KeyCode < Keys.Space Then
                DropList(cbo, False)
            Else
                If .DroppedDown = False Then
                    DropList(cbo, True)
                End If
            End If
        End With
    End Function
    ''' <summary>
    ''' strWhere is appended to str_sql as it stands, so the caller supplies the leading space and
    ''' the WHERE keyword. The query must return a column named Show. The first row's Show value is
    ''' returned, or an empty string when no rows come back.
    ''' </summary>
    Private Function SetCursorDDL(ByVal str_sql As String, ByVal table_name As String, ByVal strWhere As String)
        Dim showlist As String = ""
        Dim str_sql_cre As String = str_sql & strWhere
        SqlConn = Conn.OpenConnection()
        sSQLrec = Conn.SelectDataset(str_sql_cre, table_name, SqlConn)
        dt = sSQLrec.Tables(table_name)

        If dt.Rows.Count > 0 Then
            showlist = dt.Rows(0)("Show").ToString
        End If

        Conn.CloseConnection(SqlConn)
        Return showlist
    End Function
    ''' <summary>
    ''' The result table becomes the DataSource only when it has rows. An empty result leaves the
    ''' previous source and text in place. Any exception is caught after the connection is closed,
    ''' so a failed query also leaves the combo box as it was, with no message. The dropdown width
    ''' is set to 300 pixels.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
        Try
            SqlConn = Conn.OpenConnection()
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            Conn.CloseConnection(SqlConn)
            If sSQLrec.Tables(table_name).Rows.Count > 0 Then
                With cb_name
                    .DataSource = sSQLrec.Tables(table_name)
                    .DisplayMember = display_name
                    .ValueMember = value_name
                    .DropDownWidth = 300
                End With
            End If
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    ''' <summary>
    ''' Nothing is bound here. The display column of each row is written into the combo text, so the
    ''' last row's value remains. When there are no rows, the text is left unchanged.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            Dim row As DataRow
            Dim dt As New DataTable
            SqlConn = Conn.OpenConnection()
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dt = sSQLrec.Tables(table_name)
            For Each row In dt.Rows
                cb_name.Text = row(display_name).ToString

            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    ''' <summary>
    ''' This works like Set_Dropdown2 and also writes the value_name column into the text box.
    ''' display_name feeds the combo box and value_name feeds the text box, so in SetDataToUI the
    ''' combo box gets the code and the text box gets type_desc.
    ''' </summary>
    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal txt_name As TextBox, ByVal value_name As String)
        Try
            Dim row As DataRow
            Dim dt As New DataTable
            SqlConn = Conn.OpenConnection()
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dt = sSQLrec.Tables(table_name)
            For Each row In dt.Rows
                cb_name.Text = row(display_name).ToString
                txt_name.Text = row(value_name).ToString

            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    ''' <summary>
    ''' An empty port counts as valid without running a query. A single space is not empty, so it is
    ''' queried. Otherwise the port is valid when Conn.SelectData returns more than zero for the
    ''' port_code match. Any exception returns False.
    ''' </summary>
    Private Function ValidatePort(ByVal Port As String) As Boolean
        Dim iValue As Integer
        Dim sSql As String
        Try
            SqlConn = Conn.OpenConnection()
            If Port = "" Then
                ValidatePort = True
            Else
                sSql = "Select * From port Where port_code = '" & Replace(Port, "'", "''") & "'"
                iValue = Conn.SelectData(sSql, "cnt", SqlConn)
                If iValue > 0 Then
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
    ''' An empty value passes, and so does any of the five unit codes. The check uses UCase, so
    ''' "kgm" passes and "KG" fails. A connection is opened and closed here even though no query
    ''' uses it.
    ''' </summary>
    Private Function ValidateWT(ByVal WT As String) As Boolean
        Try
            SqlConn = Conn.OpenConnection()
            If WT = "" Then
                ValidateWT = True
            ElseIf UCase(WT) = "KGM" Or _
                    UCase(WT) = "TNE" Or _
                    UCase(WT) = "GRM" Or _
                    UCase(WT) = "CTM" Or _
                    UCase(WT) = "MTQ" Then
                ValidateWT = True
            Else
                ValidateWT = False
            End If
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ValidateWT = False
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    ''' <summary>
    ''' This follows the same pattern as ValidatePort, but matches BerthNo in the BerthNumber table.
    ''' An empty value is valid, and so is a value with at least one counted match. An exception
    ''' gives False.
    ''' </summary>
    Private Function ValidateBerth(ByVal Port As String) As Boolean
        Dim iValue As Integer
        Dim sSql As String
        Try
            SqlConn = Conn.OpenConnection()
            If Port = "" Then
                ValidateBerth = True
            Else
                sSql = "Select * From BerthNumber Where BerthNo = '" & Replace(Port, "'", "''") & "'"
                iValue = Conn.SelectData(sSql, "cnt", SqlConn)
                If iValue > 0 Then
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
