' Runs the vessel lookup and the import document search of the main screen. An entry shaped "name
' | call sign" in the vessel combo is resolved against the callsign table, so the combo shows the
' vessel name and the call sign goes into its own box. The import search builds a filter from the
' processing indicator, an arrival date range and a call sign, then picks a control table by
' document type. It fills the header list, or a separate cancel list for CANCEL. Each query opens
' and closes modGParam.SqlConn through Conn, and results pass through shared fields such as
' sSQLrec, dt and StrSqlControl.
Imports EMan
Partial Public Class mainscreen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These are the import search inputs and outputs: the two pickers bound arrival_date, the call
    ''' sign box narrows by callsign, the header list gets one row per control record, and the five
    ''' detail lists are emptied at each search.
    ''' </summary>
    Friend WithEvents txt_edate_im As System.Windows.Forms.DateTimePicker
    Friend WithEvents txt_sdate_im As System.Windows.Forms.DateTimePicker
    Friend WithEvents txCallsign_im As System.Windows.Forms.TextBox
    Friend WithEvents lst_detail_im As System.Windows.Forms.ListView
    Friend WithEvents lst_detail_bkk_im As System.Windows.Forms.ListView
    Friend WithEvents lst_detail_lcb_im As System.Windows.Forms.ListView
    Friend WithEvents lst_detail_md_im As System.Windows.Forms.ListView
    Friend WithEvents lst_detail_ops_im As System.Windows.Forms.ListView
    Friend WithEvents lst_header_im As System.Windows.Forms.ListView

    ''' <summary>
    ''' Appends the where clause to the query and loads the result under table_name. Returns the
    ''' Show column of the first row, or an empty string when no row matches; any further rows are
    ''' ignored.
    ''' </summary>
    Private Function SetCursorDDL(ByVal str_sql As String, ByVal table_name As String, ByVal strWhere As String)
        Dim strDefault As String = ""
        Dim str As String

        str = str_sql & strWhere
        modGParam.SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(str, table_name, modGParam.SqlConn)

        dt = sSQLrec.Tables(table_name)
        If dt.Rows.Count > 0 Then
            strDefault = dt.Rows(0).Item("Show").ToString
        Else

        End If
        Conn.CloseConnection(modGParam.SqlConn)
        Return strDefault
    End Function
    Private Sub cbVessel_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbVessel.Leave
        Dim strArr() As String
        Dim sSql As String = ""
        ' Splitting on "|" turns an entry such as "A | B" into "A " and " B". Only when a second
        ' part exists is B trimmed and looked up as a call sign.
        strArr = Split(cbVessel.Text, "|")
        If UBound(strArr) > 0 Then
            ' Doubling single quotes keeps a quote in the call sign from ending the SQL string
            ' literal.
            sSql = " Select * from callsign where callsign = '" & Replace(Trim(strArr(1)), "'", "''") & "'"
            ' Set_Dropdown2 replaces the combo text with the vessel name, which raises TextChanged
            ' and clears txCallsign, so the call sign must be written after this call, not before.
            Set_Dropdown2(sSql, "vessel", cbVessel, "vessel")
            txCallsign.Text = Trim(strArr(1))
        End If
    End Sub
    ''' <summary>
    ''' Writes the display_name column of each returned row into the combo text, so the last row
    ''' wins and an empty result leaves the text unchanged. Any error only closes the connection.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            Dim dr As DataRow, dtt As New DataTable

            modGParam.SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, modGParam.SqlConn)
            dtt = sSQLrec.Tables(table_name)

            For Each dr In dtt.Rows
                cb_name.Text = dr(display_name).ToString
            Next
            Conn.CloseConnection(modGParam.SqlConn)

        Catch ex As Exception
            Conn.CloseConnection(modGParam.SqlConn)
        End Try
    End Function
    ''' <summary>
    ''' This repeats the Leave lookup. Once a match has replaced the text with the bare vessel name,
    ''' no "|" remains, so whichever of the two events runs second does nothing.
    ''' </summary>
    Private Sub cbVessel_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbVessel.LostFocus
        Dim strArr() As String
        Dim sSql As String = ""
        strArr = Split(cbVessel.Text, "|")
        If UBound(strArr) > 0 Then
            sSql = " Select vessel from callsign where callsign = '" & Replace(Trim(strArr(1)), "'", "''") & "'"
            Set_Dropdown2(sSql, "vessel", cbVessel, "vessel")
            txCallsign.Text = Trim(strArr(1))
        End If
    End Sub
    Private Sub cbVessel_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbVessel.TextChanged
        ' A changed or cleared name drops the picked call sign; Leave and LostFocus set it again from "name | call sign".
        txCallsign.Text = ""
    End Sub
    Private Sub btn_list_im_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_list_im.Click
        Dim QueryStr As String

        lst_header_im.Items.Clear()
        lst_detail_im.Items.Clear()
        lst_detail_bkk_im.Items.Clear()
        lst_detail_lcb_im.Items.Clear()
        lst_detail_md_im.Items.Clear()
        lst_detail_ops_im.Items.Clear()

        ' Every search starts from this processing indicator, so the date and call sign conditions
        ' are always joined with "and".
        QueryStr = " where processing_indicator = '23'"

        ' The date range needs both pickers. With only one, a message is shown and the search
        ' still runs without the date condition.
        If txt_sdate_im.Text <> "" Then
            If txt_edate_im.Text = "" Then
                MsgBox("กรุณา ป้อนข้อมูล End date")
            Else
                If QueryStr = "" Then
                    QueryStr = " where arrival_date >= '" & txt_sdate_im.Value.Date.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture) & " 00:00:00' and arrival_date <= '" & txt_edate_im.Value.Date.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture) & " 23:59:59'"
                Else
                    ' Whole days are covered, from 00:00:00 on the start day to 23:59:59 on the
                    ' end day. Dates are written as yyyy-MM-dd with the invariant culture, so the
                    ' text does not follow the user's locale or calendar.
                    QueryStr = QueryStr & " and arrival_date >= '" & txt_sdate_im.Value.Date.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture) & " 00:00:00' and arrival_date <= '" & txt_edate_im.Value.Date.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture) & " 23:59:59'"
                End If
            End If
        Else
            If txt_edate_im.Text = "" Then
            Else
                MsgBox("กรุณา ป้อนข้อมูล Start date")
            End If
        End If

        If txCallsign_im.Text <> "" Then
            If QueryStr = "" Then
                QueryStr = " where callsign = '" & Replace(txCallsign_im.Text, "'", "''") & "'"
            Else
                QueryStr = QueryStr & " and callsign = '" & Replace(txCallsign_im.Text, "'", "''") & "'"
            End If
        End If

        ' The document type picks the control table; CANCEL reads cancel_edi with no filter at
        ' all.
        If cbDoctype_im.Text = "CUSREP" Then
            StrSqlControl = "Select * from cusrep_edi " & QueryStr
        ElseIf cbDoctype_im.Text = "SAOPER" Then
            StrSqlControl = "Select * from mman_edi " & QueryStr
        ElseIf cbDoctype_im.Text = "MMAN" Then
            StrSqlControl = "Select * from hman_edi " & QueryStr
        ElseIf cbDoctype_im.Text = "CLIS" Then
            StrSqlControl = "Select * from baplie_edi " & QueryStr
        ElseIf cbDoctype_im.Text = "CANCEL" Then
            StrSqlControl = "Select * from cancel_edi "
        End If

        ' Rows are listed with the highest reference_no first.
        StrSqlControl = StrSqlControl & " Order By reference_no desc"

        ' CANCEL results go to lsCancelIm through Setdata_byRefCancel and hide the header list.
        ' Other types show the header list and fill it row by row.
        If cbDoctype_im.Text = "CANCEL" Then
            lsCancelIm.Visible = True
            lst_header_im.Visible = False
            Setdata_byRefCancel(StrSqlControl, "1", lsCancelIm)
        Else
            lsCancelIm.Visible = False
            lst_header_im.Visible = True
            Setdata_byRef_im(StrSqlControl, cbDoctype_im.Text)
        End If

    End Sub

    ''' <summary>
    ''' Fills lst_header_im with one row per control record. Each row is joined by separate queries
    ''' to its vessel name, ship agent name, voyage and a value from the matching detail table.
    ''' </summary>
    Private Sub Setdata_byRef_im(ByVal StrSqlControl As String, ByVal sCase As String)
        Dim Ttn As Integer
        Dim Ttnb, PortS, PortT, DateS, DateT, ch, VesselName As String
        Dim dstt As DataSet
        Dim strSql, strName, strVoy, Vessel As String
        Dim col

        Try

            modGParam.SqlConn = Conn.OpenConnection("")
            Ttnb = "" : PortT = "" : DateS = "" : Vessel = "" : strVoy = "" : ch = "" : VesselName = "" : PortS = "" : DateT = ""
            sSQLrec = Conn.SelectDataset(StrSqlControl, "tblControl", modGParam.SqlConn)

            dt = sSQLrec.Tables("tblControl")
            ' The control rows stay in dt after the connection closes, and each row below opens
            ' its own lookups.
            Conn.CloseConnection(modGParam.SqlConn)
            lst_header_im.Items.Clear()
            For Each dr In dt.Rows
                dstt = New DataSet
                Dim dtt As New DataTable
                Ttnb = dr("reference_no").ToString
                Vessel = dr("callsign").ToString
                ' MMAN control rows keep the tax number in company_tax_no and the others in
                ' shipagent_tax_id. The value is shown in the list and used to find the agent
                ' name.
                If sCase = "MMAN" Then
                    PortT = dr("company_tax_no").ToString
                Else
                    PortT = dr("shipagent_tax_id").ToString
                End If

                Dim dsVessel As New DataSet
                Dim dtvessel As New DataTable
                Dim vs As String = ""
                vs = " Select * from callsign where callsign = '" & Replace(Trim(Vessel), "'", "''") & "'"

                modGParam.SqlConn = Conn.OpenConnection("")
                dsVessel = Conn.SelectDataset(vs, "vessel", modGParam.SqlConn)
                dtvessel = dsVessel.Tables("vessel")
                VesselName = ""
                ' If several callsign rows match, the last vessel name is kept; no match leaves it
                ' empty.
                For Each col In dtvessel.Rows
                    VesselName = col("vessel").ToString
                Next
                Conn.CloseConnection(modGParam.SqlConn)

                strSql = "Select shipagent_name From shipagent where tax_id = '" & Replace(PortT, "'", "''") & "'"
                dstt = Conn.SelectDataset(strSql, "comname", modGParam.SqlConn)
                dtt = dstt.Tables("comname")
                strName = ""
                ' As with the vessel, the last matching agent name wins, and no match leaves it
                ' blank.
                For Each dr2 In dtt.Rows
                    strName = dr2("shipagent_name").ToString
                Next

                ' Only CUSREP takes the voyage from its detail table, using the first row or a
                ' blank if there is none. The other types read the voyage column of the control
                ' row and only prepare their detail query here.
                If sCase = "CUSREP" Then
                    strSql = "Select * from cusrep_det_edi where reference_no = '" & Replace(Ttnb, "'", "''") & "'"
                    dstt = Conn.SelectDataset(strSql, "voy", modGParam.SqlConn)
                    dtt = dstt.Tables("voy")
                    If dtt.Rows.Count > 0 Then
                        strVoy = dtt.Rows(0).Item("voyage").ToString
                    Else
                        strVoy = ""
                    End If


                ElseIf sCase = "SAOPER" Then
                    strSql = "Select * from mman_bl_edi where reference_no = '" & Replace(Ttnb, "'", "''") & "'"
                    strVoy = dr("voyage").ToString
                ElseIf sCase = "MMAN" Then

                    strSql = "Select * from hman_bl_edi where reference_no = '" & Replace(Ttnb, "'", "''") & "'"
                    strVoy = dr("voyage").ToString
                ElseIf sCase = "CLIS" Then

                    strSql = "Select * from baplie_bl_edi where reference_no = '" & Replace(Ttnb, "'", "''") & "'"
                    strVoy = dr("voyage").ToString
                End If
                ' Ttn comes from the query prepared in the branch above, which for CUSREP is the
                ' cusrep_det_edi query, and it fills the last column.
                Ttn = Conn.SelectData(strSql, "comname", modGParam.SqlConn)
                ch = ""

                ' Columns in order: blank, PortS (always empty), reference, call sign, vessel
                ' name, voyage, agent name, tax number, Ttn.
                AnyData = New String() {"", PortS, Ttnb, Vessel, VesselName, strVoy, strName, PortT, Ttn.ToString}

                wItem = New ListViewItem(AnyData)
                lst_header_im.Items.Add(wItem)
            Next
            Conn.CloseConnection(modGParam.SqlConn)

        Catch ex As Exception
            ' A failure stops the loop but keeps the rows already added, then closes the
            ' connection and shows the error text.
            Conn.CloseConnection(modGParam.SqlConn)
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
