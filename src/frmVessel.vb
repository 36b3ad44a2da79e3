' A Windows form for entering and editing vessel arrival schedules in the vessel_edi table. The
' operator picks a callsign, port of discharge, processing indicator and berth, and lookups fill
' in the vessel and ship agent details. Saving either inserts a new schedule row or, when one
' already exists for the same callsign, voyage, indicator, port and arrival day, replaces or
' updates it. On replace or update, the new voyage and berth are then pushed into the related EDI
' tables whose flags on that row are "Y". Every database step opens the shared SqlConn through
' Conn, runs its queries and closes it, and sSQLrec, dt and dr are reused between handlers, so
' they hold only the last result. Combo boxes show "CODE | name" text, and the Leave and LostFocus
' handlers cut it back to the bare code before it is used.
Imports Microsoft.Office.Interop
Imports System.Data.SqlClient
Public Class frmVessel
    ''' <summary>
    ''' One connection helper shared by every query on the form, built from the StrConn connection
    ''' string; each method pairs its OpenConnection with a CloseConnection on both the success and
    ''' the catch paths.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' Source of the next vessel_edi sequence number; btnSave_Click adds 1 to what getSeqNo returns
    ''' before using it.
    ''' </summary>
    Dim generat As New cls_generate
    ''' <summary>
    ''' Reused by Set_Dropdown, SetCursorDDL and the lookup handlers, so after any of them it holds
    ''' only the most recent query's DataSet.
    ''' </summary>
    Dim sSQLrec As New DataSet
    ''' <summary>
    ''' dt and dr are shared fields; the lookup loops iterate with "For Each dr", so after a handler
    ''' runs they hold its last table and last row.
    ''' </summary>
    Dim dt As DataTable
    Dim dr As DataRow
    Dim AnyData() As String
    Dim wItem As ListViewItem

    Private Sub frmVessel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FocusOnDropDown(Me)
    End Sub

#Region "Function"

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a '...'-quoted SQL literal, for
    ''' example O'Neil becomes O''Neil. It is applied only to text placed between quotes; numbers
    ''' such as seq_no are concatenated without it.
    ''' </summary>
    Private Function SqlEsc(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Returns True for an empty berth or for one that has at least one BerthNumber row, and False
    ''' for an unknown berth or for any exception. txBerthNo_Leave uses the False result to warn and
    ''' send focus back.
    ''' </summary>
    Private Function ValidateBerth(ByVal Berth As String) As Boolean
        Try
            ' The connection is opened before the empty check, so it is opened and closed even
            ' when no query runs.
            SqlConn = Conn.OpenConnection("")
            If Berth = "" Then
                ValidateBerth = True
            Else
                Dim sSQL As String = "Select * From BerthNumber Where BerthNo = '" & SqlEsc(Berth) & "'"
                ' The count from SelectData is treated as the number of matching rows; any value
                ' above 0 passes.
                Dim iCnt As Integer = Conn.SelectData(sSQL, "cnt", SqlConn)
                If iCnt > 0 Then
                    ValidateBerth = True
                Else
                    ValidateBerth = False
                End If
            End If
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ' A failed query counts as an unknown berth rather than raising, so callers see only
            ' True or False.
            ValidateBerth = False
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Keeps a combo's list in step with typing: control keys close it and printable keys open it.
    ''' It is declared as a Function with no return, and its callers ignore the result.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As System.Windows.Forms.KeyEventArgs)
        With cbo
            ' Key codes below 32 are the control keys, such as Back (8), Tab (9), Enter (13) and
            ' Escape (27). They close the list so the user can move on, while letters and digits
            ' open it.
            If e.KeyCode < 32 Then
                DropList(cbo, False)
            Else
                If Not .DroppedDown Then DropList(cbo, True)
            End If
        End With
    End Function

    ''' <summary>
    ''' Runs str_sql and binds the named table to the combo, showing display_name and returning
    ''' value_name as SelectedValue. Each call replaces the previous list.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, _
                                    ByVal display_name As String, ByVal value_name As String)
        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            Conn.CloseConnection(SqlConn)
            With cb_name
                ' Setting DataSource can raise SelectedValueChanged. For cmbCallsign that runs the
                ' detail lookup against whatever text the combo holds at that moment.
                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
                .DropDownWidth = 300
            End With
        Catch ex As Exception
            ' On failure the exception is swallowed and the combo keeps its old list and binding.
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Same rule as ValidateBerth, checked against port.port_code: empty passes, an unknown code or
    ''' any exception fails.
    ''' </summary>
    Private Function ValidatePort(ByVal Port As String) As Boolean
        Try
            SqlConn = Conn.OpenConnection("")
            If Port = "" Then
                ValidatePort = True
            Else
                Dim sSQL As String = "Select * From port Where port_code = '" & SqlEsc(Port) & "'"
                Dim iCnt As Integer = Conn.SelectData(sSQL, "cnt", SqlConn)
                If iCnt > 0 Then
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
    ''' Replaces the combo's text with the display_name column of the query result. This turns a
    ''' shown "CODE | name" back into the bare code. With no matching row the text is left as typed.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, _
                                    ByVal display_name As String)
        Dim dTable As New DataTable
        Dim drRows As DataRow
        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dTable = sSQLrec.Tables(table_name)
            ' If several rows match, the last one's value remains in the text.
            For Each drRows In dTable.Rows
                cb_name.Text = drRows.Item(display_name).ToString
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

#End Region

#Region "txPort"
    ''' <summary>
    ''' F3 passes the trimmed current text to the port picker through sPortcase, opens it modally,
    ''' and then copies whatever it left in sPort into the box.
    ''' </summary>
    Private Sub txPOD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txPOD.KeyDown
        If e.KeyCode = Keys.F3 Then
            sPortcase = Trim(txPOD.Text)
            fromPort.ShowDialog()
            ' If the picker leaves sPort empty, the box is cleared, because sPort is reset after
            ' every key press.
            txPOD.Text = sPort
        End If
        ' Reset on every key, F3 or not, so a value picked earlier can't be copied in by a later
        ' F3.
        sPort = ""
    End Sub
    Private Sub btnF3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnF3.Click
        ' The button goes through the same F3 path by building a KeyEventArgs for that key.
        txPOD_KeyDown(txPOD, New KeyEventArgs(Keys.F3))
    End Sub
    ''' <summary>
    ''' Appends strWhere to str_sql and returns the "Show" column of the first row, or "" when
    ''' nothing matches. There is no Try here, so a query error reaches the calling handler.
    ''' </summary>
    Private Function SetCursorDDL(ByVal str_sql As String, ByVal table_name As String, ByVal strWhere As String)
        Dim sret As String = ""
        Dim sSQL As String = str_sql & strWhere
        SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(sSQL, table_name, SqlConn)
        dt = sSQLrec.Tables(table_name)
        If dt.Rows.Count > 0 Then
            sret = dt.Rows(0).Item("Show").ToString
        End If
        Conn.CloseConnection(SqlConn)
        Return sret
    End Function
#End Region

#Region "cmbCallsign"

    ''' <summary>
    ''' Decides how to fill the callsign list when it opens. With empty text it loads every callsign
    ''' sorted. If the text already holds a picked "CODE | VESSEL" string, it reloads the list and
    ''' reselects that entry. Text without a bar leaves the current list as it is.
    ''' </summary>
    Private Sub cmbCallsign_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCallsign.DropDown
        Dim strSql As String = ""
        If cmbCallsign.Text = "" Then
            ' The seven spaces and bar form the display string. SetCursorDDL builds the same
            ' expression, so its result can be found with an exact match.
            strSql = " Select callsign+'       | '+vessel as Show,callsign " & _
                       " from callsign order by callsign"
            Set_Dropdown(strSql, "tblPort", cmbCallsign, "Show", "callsign")
        Else
            Dim AnyData() As String = Split(Me.cmbCallsign.Text, "|")
            ' UBound > 0 means the text held at least one "|". For "ABC1       | SEA STAR",
            ' AnyData(0) is "ABC1       ".
            If UBound(AnyData) > 0 Then
                strSql = " Select callsign+'       | '+vessel as Show,callsign " & _
                       " from callsign "
                Dim ToFind As String = ""
                ' SQL Server ignores trailing spaces when comparing with "=", so the padded code
                ' before the bar still matches the stored callsign.
                ToFind = SetCursorDDL(strSql, "tbl_Port", " Where callsign = '" & SqlEsc(AnyData(0)) & "'")
                Set_Dropdown(strSql, "tblPort", cmbCallsign, "Show", "callsign")
                Dim FoundRec As Integer
                ' FindStringExact starts after index 1 when there are more than two items,
                ' otherwise from the top (-1). Only a result above 0 is applied, so not-found (-1)
                ' and index 0 leave the selection unchanged.
                FoundRec = cmbCallsign.FindStringExact(ToFind, If(cmbCallsign.Items.Count > 2, 1, -1))
                If FoundRec > 0 Then
                    cmbCallsign.SelectedIndex = FoundRec
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clears every input and resets both date pickers to the current time. It runs after each save
    ''' attempt that passes validation and when Add is clicked.
    ''' </summary>
    Private Sub EmptyField()
        cmbCallsign.SelectedValue = ""
        cmbProcess.SelectedValue = ""
        txDead.Text = ""
        txGross.Text = ""
        txNational.Text = ""
        txNet.Text = ""
        txPOD.Text = ""
        txRcvno.Text = ""
        txShipCode.Text = ""
        txShipname.Text = ""
        txShipTaxno.Text = ""
        txUserid.Text = ""
        txVessel.Text = ""
        txVoy.Text = ""
        txBranch.Text = ""
        txTypeTransport.Text = ""
        ' Arrival and last-update fall back to now, so a save straight after clearing uses today
        ' as the schedule day.
        dtpArrival.Value = Now
        dtp_lUpdate.Value = Now
        txlUpdate.Text = ""
        txBerthNo.Text = ""
    End Sub
    Private Sub cmbCallsign_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbCallsign.KeyDown
        DDLshowlist(cmbCallsign, e)
    End Sub
    Private Sub cmbCallsign_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbCallsign.KeyUp
    End Sub

    ''' <summary>
    ''' Cuts a picked "CODE | VESSEL" back to the bare callsign by looking the code up. Once either
    ''' this handler or LostFocus has rewritten the text, the other finds no bar and does nothing.
    ''' </summary>
    Private Sub cmbCallsign_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCallsign.Leave
        Dim strSql As String = ""
        Dim AnyData() As String = Split(Me.cmbCallsign.Text, "|")
        If UBound(AnyData) > 0 Then
            strSql = " Select * from callsign where callsign = '" & SqlEsc(AnyData(0)) & "'"
            Set_Dropdown2(strSql, "callsign", cmbCallsign, "callsign")
        End If
    End Sub
    ''' <summary>
    ''' Same normalization as Leave, followed by a refill of the vessel, ship agent and user fields
    ''' from the code before the bar. Whichever of Leave or LostFocus runs first takes the text, so
    ''' this refill runs only when it sees the bar.
    ''' </summary>
    Private Sub cmbCallsign_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCallsign.LostFocus
        Dim strSql As String = ""
        Dim AnyData() As String = Split(Me.cmbCallsign.Text, "|")
        If UBound(AnyData) > 0 Then
            strSql = " Select * from callsign where callsign = '" & SqlEsc(AnyData(0)) & "'"
            Set_Dropdown2(strSql, "callsign", cmbCallsign, "callsign")

            ' All three lookups share one open connection, which is closed once at the end or in
            ' the catch.
            Try
                SqlConn = Conn.OpenConnection("")
                Dim str_sql As String = " Select * from callsign where callsign = '" & SqlEsc(AnyData(0)) & "'"
                sSQLrec = Conn.SelectDataset(str_sql, "callsign", SqlConn)
                dt = sSQLrec.Tables("callsign")
                ' Each matching callsign row overwrites the fields, so with duplicates the last
                ' row wins. With no match the fields keep their previous values.
                For Each dr In dt.Rows
                    txVessel.Text = dr.Item("vessel").ToString
                    txShipCode.Text = dr.Item("shipagent_code").ToString
                    txNational.Text = dr.Item("nationality").ToString
                    txDead.Text = dr.Item("dwt").ToString
                    txNet.Text = dr.Item("nrt").ToString
                    txGross.Text = dr.Item("grt").ToString
                    txTypeTransport.Text = dr.Item("type_transport").ToString

                    Dim sSQLShipagent As New DataSet
                    Dim dtShipagent As New DataTable
                    ' Ship agent details come from the shipagent row whose code is on the
                    ' callsign. txShipTaxno, filled here, is what btnSave_Click requires before
                    ' saving.
                    Dim sSQL As String = " Select * from shipagent where shipagent_code = '" & SqlEsc(dr.Item("shipagent_code").ToString) & "'"
                    sSQLShipagent = Conn.SelectDataset(sSQL, "shipagent", SqlConn)
                    dtShipagent = sSQLShipagent.Tables("shipagent")
                    For Each drRows As Object In dtShipagent.Rows
                        txShipTaxno.Text = drRows("tax_id").ToString
                        txShipname.Text = drRows("shipagent_name").ToString
                        txBranch.Text = drRows("shipagent_branch").ToString
                    Next
                Next

                ' Every profile row is read and the last xml_user_id wins. That value is later
                ' saved as user_id.
                str_sql = " Select * from profile "
                sSQLrec = Conn.SelectDataset(str_sql, "profile", SqlConn)
                dt = sSQLrec.Tables("profile")
                For Each dr In dt.Rows
                    txUserid.Text = dr.Item("xml_user_id").ToString
                Next

                Conn.CloseConnection(SqlConn)

            Catch ex As Exception
                ' Errors are swallowed, so a failure partway can leave some fields from the new
                ' callsign and some from the old one.
                Conn.CloseConnection(SqlConn)
            End Try

        End If
    End Sub
    ''' <summary>
    ''' Fills the same vessel, ship agent and user fields as LostFocus whenever the selected value
    ''' changes, including changes caused by rebinding the list. It runs only while the text
    ''' contains a bar.
    ''' </summary>
    Private Sub cmbCallsign_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCallsign.SelectedValueChanged
        Dim AnyData() As String = Split(Me.cmbCallsign.Text, "|")

        If UBound(AnyData) > 0 Then
            Try
                SqlConn = Conn.OpenConnection("")

                Dim str_sql As String
                str_sql = " Select * from callsign where callsign = '" & SqlEsc(AnyData(0)) & "'"
                sSQLrec = Conn.SelectDataset(str_sql, "callsign", SqlConn)
                dt = sSQLrec.Tables("callsign")
                For Each dr In dt.Rows
                    txVessel.Text = dr.Item("vessel").ToString
                    txShipCode.Text = dr.Item("shipagent_code").ToString
                    txNational.Text = dr.Item("nationality").ToString
                    txDead.Text = dr.Item("dwt").ToString
                    txNet.Text = dr.Item("nrt").ToString
                    txGross.Text = dr.Item("grt").ToString
                    txTypeTransport.Text = dr.Item("type_transport").ToString

                    Dim sSQLShipagent As New DataSet
                    Dim dtShipagent As New DataTable
                    Dim sSQL As String = " Select * from shipagent where shipagent_code = '" & SqlEsc(dr.Item("shipagent_code").ToString) & "'"
                    sSQLShipagent = Conn.SelectDataset(sSQL, "shipagent", SqlConn)
                    dtShipagent = sSQLShipagent.Tables("shipagent")
                    For Each drRows As Object In dtShipagent.Rows
                        txShipTaxno.Text = drRows("tax_id").ToString
                        txShipname.Text = drRows("shipagent_name").ToString
                        txBranch.Text = drRows("shipagent_branch").ToString
                    Next

                Next

                str_sql = " Select * from profile "
                sSQLrec = Conn.SelectDataset(str_sql, "profile", SqlConn)
                dt = sSQLrec.Tables("profile")
                For Each dr In dt.Rows
                    txUserid.Text = dr.Item("xml_user_id").ToString
                Next

                Conn.CloseConnection(SqlConn)
            Catch ex As Exception
                Conn.CloseConnection(SqlConn)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' The same fill as SelectedValueChanged, run when the user commits a choice from the list.
    ''' </summary>
    Private Sub cmbCallsign_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCallsign.SelectionChangeCommitted
        Dim AnyData() As String = Split(Me.cmbCallsign.Text, "|")

        If UBound(AnyData) > 0 Then
            Try
                SqlConn = Conn.OpenConnection("")

                Dim str_sql As String
                str_sql = " Select * from callsign where callsign = '" & SqlEsc(AnyData(0)) & "'"
                sSQLrec = Conn.SelectDataset(str_sql, "callsign", SqlConn)
                dt = sSQLrec.Tables("callsign")
                For Each dr In dt.Rows
                    txVessel.Text = dr.Item("vessel").ToString
                    txShipCode.Text = dr.Item("shipagent_code").ToString
                    txNational.Text = dr.Item("nationality").ToString
                    txDead.Text = dr.Item("dwt").ToString
                    txNet.Text = dr.Item("nrt").ToString
                    txGross.Text = dr.Item("grt").ToString
                    txTypeTransport.Text = dr.Item("type_transport").ToString

                    Dim sSQLShipagent As New DataSet
                    Dim dtShipagent As New DataTable
                    Dim sSQL As String = " Select * from shipagent where shipagent_code = '" & SqlEsc(dr.Item("shipagent_code").ToString) & "'"
                    sSQLShipagent = Conn.SelectDataset(sSQL, "shipagent", SqlConn)
                    dtShipagent = sSQLShipagent.Tables("shipagent")
                    For Each drRows As Object In dtShipagent.Rows
                        txShipTaxno.Text = drRows("tax_id").ToString
                        txShipname.Text = drRows("shipagent_name").ToString
                        txBranch.Text = drRows("shipagent_branch").ToString
                    Next

                Next

                str_sql = " Select * from profile "
                sSQLrec = Conn.SelectDataset(str_sql, "profile", SqlConn)
                dt = sSQLrec.Tables("profile")
                For Each dr In dt.Rows
                    txUserid.Text = dr.Item("xml_user_id").ToString
                Next

                Conn.CloseConnection(SqlConn)
            Catch ex As Exception
                Conn.CloseConnection(SqlConn)
            End Try
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Saves the schedule. Required fields are checked first; then a row is inserted for a new
    ''' schedule, or an existing one on the same day is replaced or updated and the change is pushed
    ''' to related EDI tables. The outcome message reflects the last statement run, and the form is
    ''' cleared afterwards.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim strSql As String = ""
        Dim ChkUpdate As Boolean
        ChkUpdate = False
        Try

            ' Each missing required field shows a message and exits before the Try body reaches
            ' the database; EmptyField is skipped, so the typed values stay.
            If cmbCallsign.Text = "" Then
                MsgBox("กรุณาใส่ค่า Callsign ก่อนทำการบันทึก ")
                Exit Sub
            End If
            If txVoy.Text = "" Then
                MsgBox("กรุณาใส่ค่า Voy ก่อนทำการบันทึก ")
                Exit Sub
            End If
            If txPOD.Text = "" Then
                MsgBox("กรุณาใส่ค่า POD ก่อนทำการบันทึก")
                Exit Sub
            End If
            If cmbProcess.Text = "" Then
                MsgBox("กรุณาใส่ค่า Processing Indicator ก่อนทำการบันทึก ")
                Exit Sub
            End If
            ' The tax id is filled only by a callsign lookup or by Edit, so this rejects a
            ' callsign that was typed but never looked up, or one whose agent has no tax id.
            If txShipTaxno.Text = "" Then
                MsgBox(" Callsign ไม่มี Shipagent Tax ID กรุณาเลือกใหม่")
                Exit Sub
            End If

            Dim intCnt As Integer
            Dim str_sql As String
            ' The next free number is taken as the generator's value plus 1. For example, getSeqNo
            ' returning 120 gives 121.
            Dim seq_no As Integer = generat.getSeqNo("vessel_edi")
            seq_no += 1
            SqlConn = Conn.OpenConnection("")

            ' A schedule counts as the same one when callsign, voyage, processing indicator and
            ' port match and arrival_date falls on the same calendar day; the time is ignored.
            ' Arrivals at 08:00 and 22:00 on one day are one schedule. The day parts go in as
            ' plain numbers, so month "07" compares as 7. The year is written with the invariant
            ' culture, so it is the Gregorian year the database stores.
            str_sql = " Select * from vessel_edi where callsign = '" & SqlEsc(cmbCallsign.Text) & "' and voyage = '" & SqlEsc(txVoy.Text) & "'" & _
            " and processing_indicator = '" & SqlEsc(cmbProcess.SelectedValue.ToString) & "' and port_of_discharge = '" & SqlEsc(txPOD.Text) & "'" & _
            " and ( year(arrival_date) = " & dtpArrival.Value.ToString("yyyy", System.Globalization.CultureInfo.InvariantCulture) & " and month(arrival_date) = " & dtpArrival.Value.ToString("MM") & _
            " and day(arrival_date) = " & dtpArrival.Value.ToString("dd") & " )"

            intCnt = Conn.SelectData(str_sql, "vessel_edi", SqlConn)

            ' No schedule on that day yet: insert a new row. The child-table updates further down
            ' run only for an existing schedule, not for this path.
            If intCnt = 0 Then
                Dim iCountSeq As Integer
                strSql = " Select * from vessel_edi where seq_no = " & seq_no.ToString
                iCountSeq = Conn.SelectData(strSql, "seqcnt", SqlConn)
                ' If another user has already saved a row with this seq_no, the number is fetched
                ' and incremented once more. That second number is not checked again.
                If iCountSeq > 0 Then
                    MsgBox("Seq No. ได้ถูกใช้แล้วโดย User ท่านอื่น ระบบ Running Seq No. ให้อีกครั้ง")
                    seq_no = generat.getSeqNo("vessel_edi")
                    seq_no += 1
                    SqlConn = Conn.OpenConnection("")
                End If

                ' Values are built in column order. arrival_date and ad_date both take the arrival
                ' picker. user_id comes from the profile lookup and last_user from the login name.
                ' Dates use the invariant "yyyy-MM-dd HH:mm:ss" format.
                strSql = "Insert INTO vessel_edi(voyage, callsign, arrival_date, processing_indicator, shipagent_code, vessel, ad_date, user_id, " + _
                        " last_user, last_update, seq_no, "
                strSql = strSql & "port_of_discharge, type_of_transport, shipagent_tax_id,shipagent_branch,berth_no)values"
                strSql = strSql & "('" + SqlEsc(txVoy.Text) + "','" + SqlEsc(cmbCallsign.Text) + "','" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','" + SqlEsc(cmbProcess.SelectedValue.ToString) + "','"
                strSql = strSql & SqlEsc(txShipCode.Text) + "','" + txVessel.Text.Replace("'", "''") + "','" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','"
                strSql = strSql & SqlEsc(txUserid.Text) + "','" + SqlEsc(Trim(sLoginUser)) + "','" & Now.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "',"
                strSql = strSql & seq_no.ToString & ",'"
                strSql = strSql & SqlEsc(txPOD.Text) & "','" & SqlEsc(txTypeTransport.Text) & "','" & SqlEsc(txShipTaxno.Text) & "','" & SqlEsc(txBranch.Text) & "','" & SqlEsc(txBerthNo.Text) & "')"

                ChkUpdate = Conn.Update_Insert_Delete_Data(strSql, SqlConn)
                ' txCall_old holds the seq_no of the row just written, the same field Edit fills
                ' from a loaded row.
                txCall_old.Text = seq_no.ToString
            Else
                ' Yes deletes the matching schedule rows and inserts a fresh one with a new
                ' seq_no. No updates the existing rows in place and keeps their seq_no.
                If MessageBox.Show("Do you want to Replace or Update This data [Y - Replace/N - Update]", "Warning !!!", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                    ' The delete uses the same five-part day match as the duplicate check, so
                    ' every row of that schedule on that day is removed.
                    strSql = "Delete From vessel_edi where callsign = '" & SqlEsc(cmbCallsign.Text) & "' and voyage = '" & SqlEsc(txVoy.Text) & "'"
                    strSql = strSql & " and processing_indicator = '" & SqlEsc(cmbProcess.SelectedValue.ToString) & "' and port_of_discharge = '" & SqlEsc(txPOD.Text) & "'" & _
                    " and ( year(arrival_date) = " & dtpArrival.Value.ToString("yyyy", System.Globalization.CultureInfo.InvariantCulture) & " and month(arrival_date) = " & dtpArrival.Value.ToString("MM") & _
                    " and day(arrival_date) = " & dtpArrival.Value.ToString("dd") & " )"
                    ChkUpdate = Conn.Update_Insert_Delete_Data(strSql, SqlConn)
                    ' The insert runs only if the delete reported success; otherwise ChkUpdate
                    ' stays False and "Update Unsuccess" is shown.
                    If ChkUpdate Then
                        Dim iCountSeq As Integer
                        strSql = " Select * from vessel_edi where seq_no = " & seq_no.ToString
                        iCountSeq = Conn.SelectData(strSql, "seqcnt", SqlConn)
                        If iCountSeq > 0 Then
                            MsgBox("Seq No. ได้ถูกใช้แล้วโดย User ท่านอื่น ระบบ Running Seq No. ให้อีกครั้ง")
                            seq_no = generat.getSeqNo("vessel_edi")
                            seq_no += 1
                            SqlConn = Conn.OpenConnection("")
                        End If

                        strSql = "Insert INTO vessel_edi(voyage, callsign, arrival_date, processing_indicator, shipagent_code, vessel, ad_date, user_id, " + _
                                                " last_user, last_update, seq_no, "
                        strSql = strSql & "port_of_discharge, type_of_transport, shipagent_tax_id,shipagent_branch,berth_no)values"
                        strSql = strSql & "('" + SqlEsc(txVoy.Text) + "','" + SqlEsc(cmbCallsign.Text) + "','" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','" + SqlEsc(cmbProcess.SelectedValue.ToString) + "','"
                        strSql = strSql & SqlEsc(txShipCode.Text) + "','" + txVessel.Text.Replace("'", "''") + "','" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','"
                        strSql = strSql & SqlEsc(txUserid.Text) + "','" + SqlEsc(Trim(sLoginUser)) + "','" & Now.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "',"
                        strSql = strSql & seq_no.ToString & ",'"
                        strSql = strSql & SqlEsc(txPOD.Text) & "','" & SqlEsc(txTypeTransport.Text) & "','" & SqlEsc(txShipTaxno.Text) & "','" & SqlEsc(txBranch.Text) & "','" & SqlEsc(txBerthNo.Text) & "')"

                        ChkUpdate = Conn.Update_Insert_Delete_Data(strSql, SqlConn)
                        txCall_old.Text = seq_no.ToString
                    End If
                Else
                    ' A parameterized update that rewrites the vessel, dates, user, transport
                    ' type, tax id, last user and berth of the matched rows.
                    strSql = "Update vessel_edi set vessel = @vessel, ad_date = @ad_date, user_id = @user_id"
                    strSql = strSql & ",port_of_discharge = @pod, type_of_transport = @type_of_transport, shipagent_tax_id = @shipagent_tax_id"
                    strSql = strSql & ",last_user = @last_user, voyage = @voyage"
                    strSql = strSql & ",last_update = @last_update, berth_no = @berth_no "
                    ' This matches the one schedule found above: callsign, voyage, processing indicator,
                    ' port and arrival day, so the other voyages and indicators of that callsign, port
                    ' and day keep their rows. voyage and port_of_discharge are both set and matched,
                    ' so neither can change through this path.
                    strSql = strSql & " where callsign = @callsign and voyage = @voyage and processing_indicator = @processing_indicator and port_of_discharge = @pod" & _
                    " and (year(arrival_date) = @year and month(arrival_date) = @month and day(arrival_date) = @day )"
                    ' Day parts go in as integers from the picker, so @month is 7 for July. String
                    ' values are sent as text parameters.
                    Dim cmdUpdate As New SqlCommand(strSql, SqlConn)
                    cmdUpdate.Parameters.AddWithValue("@vessel", txVessel.Text)
                    cmdUpdate.Parameters.AddWithValue("@ad_date", dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture))
                    cmdUpdate.Parameters.AddWithValue("@user_id", txUserid.Text)
                    cmdUpdate.Parameters.AddWithValue("@pod", txPOD.Text)
                    cmdUpdate.Parameters.AddWithValue("@type_of_transport", txTypeTransport.Text)
                    cmdUpdate.Parameters.AddWithValue("@shipagent_tax_id", txShipTaxno.Text)
                    cmdUpdate.Parameters.AddWithValue("@last_user", Trim(sLoginUser))
                    cmdUpdate.Parameters.AddWithValue("@voyage", txVoy.Text)
                    cmdUpdate.Parameters.AddWithValue("@last_update", Now.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture))
                    cmdUpdate.Parameters.AddWithValue("@berth_no", txBerthNo.Text)
                    ' The callsign comes from SelectedValue, not Text. The combo must have a
                    ' selected item, or ToString fails and the catch shows the exception.
                    cmdUpdate.Parameters.AddWithValue("@callsign", cmbCallsign.SelectedValue.ToString)
                    cmdUpdate.Parameters.AddWithValue("@processing_indicator", cmbProcess.SelectedValue.ToString)
                    cmdUpdate.Parameters.AddWithValue("@year", dtpArrival.Value.Year)
                    cmdUpdate.Parameters.AddWithValue("@month", dtpArrival.Value.Month)
                    cmdUpdate.Parameters.AddWithValue("@day", dtpArrival.Value.Day)
                    ' True only if at least one row was changed. No match makes the save report
                    ' failure.
                    ChkUpdate = cmdUpdate.ExecuteNonQuery() > 0
                End If
                ' After a replace or update, the schedule row is read back, and each child table
                ' flagged "Y" on it gets the new voyage, plus the berth for the manifest and
                ' baplie headers. Nothing here groups these statements into one transaction, so
                ' updates already run stay if a later one fails.
                If ChkUpdate Then
                    'Update vessel and voyage in the child tables
                    Dim sSQLcus As New DataSet
                    Dim dtcus As New DataTable
                    Dim sc_report, smman, shman, sbaplie, ref_no As String
                    sc_report = ""
                    ref_no = ""
                    smman = ""
                    shman = ""
                    sbaplie = ""
                    ' Re-reads the schedule with the day match. After a replace this is the newly
                    ' inserted row, and the insert above does not set the flag columns.
                    strSql = " Select * from vessel_edi where callsign = '" & SqlEsc(cmbCallsign.Text) & "' and voyage = '" & SqlEsc(txVoy.Text) & "'" & _
                    " and processing_indicator = '" & SqlEsc(cmbProcess.SelectedValue.ToString) & "' and port_of_discharge = '" & SqlEsc(txPOD.Text) & "'" & _
                    " and ( year(arrival_date) = " & dtpArrival.Value.ToString("yyyy", System.Globalization.CultureInfo.InvariantCulture) & " and month(arrival_date) = " & dtpArrival.Value.ToString("MM") & _
                    " and day(arrival_date) = " & dtpArrival.Value.ToString("dd") & " )"
                    sSQLcus = Conn.SelectDataset(strSql, "vessel_edi1", SqlConn)
                    dtcus = sSQLcus.Tables("vessel_edi1")
                    If dtcus.Rows.Count > 0 Then
                        ' Only the first matching row's flags are used. Each is compared trimmed
                        ' and upper-cased, so " y" counts as "Y".
                        sc_report = dtcus.Rows(0).Item("c_select").ToString
                        smman = dtcus.Rows(0).Item("mman_tran").ToString
                        shman = dtcus.Rows(0).Item("hman_tran").ToString
                        sbaplie = dtcus.Rows(0).Item("baplie_tran").ToString

                        ref_no = ""
                        ' The customs report header is matched on callsign, indicator and day,
                        ' without voyage or port, and only the first header's reference_no is
                        ' used.
                        If UCase(Trim(sc_report)) = "Y" Then

                            strSql = " Select * from cusrep_edi where callsign = '" & SqlEsc(cmbCallsign.Text) & "'" & _
                            " and processing_indicator = '" & SqlEsc(cmbProcess.SelectedValue.ToString) & "'" & _
                            " and ( year(arrival_date) = " & dtpArrival.Value.ToString("yyyy", System.Globalization.CultureInfo.InvariantCulture) & " and month(arrival_date) = " & dtpArrival.Value.ToString("MM") & _
                             " and day(arrival_date) = " & dtpArrival.Value.ToString("dd") & " )"

                            sSQLcus = Conn.SelectDataset(strSql, "cusrep_edi", SqlConn)
                            dtcus = sSQLcus.Tables("cusrep_edi")
                            If dtcus.Rows.Count > 0 Then
                                ref_no = dtcus.Rows(0).Item("reference_no").ToString
                                strSql = "Update cusrep_det_edi set voyage = '" & SqlEsc(txVoy.Text) & "' "
                                ' Detail lines with flag_accept 'A' or 'O' keep their voyage. A
                                ' NULL flag_accept is also skipped, because "<>" against NULL is
                                ' never true in SQL.
                                strSql = strSql & " where reference_no = '" & SqlEsc(ref_no) & "' and port_of_discharge = '" & SqlEsc(txPOD.Text) & "'" & _
                                " and (flag_accept <> 'A' and flag_accept <> 'O')"
                                ChkUpdate = Conn.Update_Insert_Delete_Data(strSql, SqlConn)
                            End If
                        End If

                        'chk as manifest 
                        ref_no = ""
                        ' Manifest headers are matched on callsign, port and day. SelectedValue
                        ' again gives the bare callsign.
                        If UCase(Trim(smman)) = "Y" Then
                            strSql = "Update mman_edi set voyage = '" & SqlEsc(txVoy.Text) & "',berth_no = '" & SqlEsc(txBerthNo.Text) & "'"
                            strSql = strSql & " where callsign = '" & SqlEsc(cmbCallsign.SelectedValue.ToString) & "' and port_of_discharge = '" & SqlEsc(txPOD.Text) & "'" & _
                            "  and ( year(arrival_date) = " & dtpArrival.Value.ToString("yyyy", System.Globalization.CultureInfo.InvariantCulture) & " and month(arrival_date) = " & dtpArrival.Value.ToString("MM") & _
                             " and day(arrival_date) = " & dtpArrival.Value.ToString("dd") & " )"
                            ' Each child statement overwrites ChkUpdate. The final message
                            ' therefore shows only the last statement's result: an earlier success
                            ' followed by a failed last update reads as "Update Unsuccess".
                            ChkUpdate = Conn.Update_Insert_Delete_Data(strSql, SqlConn)

                            strSql = " Select * from mman_edi where callsign = '" & SqlEsc(cmbCallsign.SelectedValue.ToString) & "' and port_of_discharge = '" & SqlEsc(txPOD.Text) & "'" & _
                            "  and ( year(arrival_date) = " & dtpArrival.Value.ToString("yyyy", System.Globalization.CultureInfo.InvariantCulture) & " and month(arrival_date) = " & dtpArrival.Value.ToString("MM") & _
                             " and day(arrival_date) = " & dtpArrival.Value.ToString("dd") & " )"
                            sSQLcus = Conn.SelectDataset(strSql, "saoper", SqlConn)
                            dtcus = sSQLcus.Tables("saoper")
                            ' The header is re-read to get its reference_no, which links the
                            ' bill-of-lading rows. With no header row, Rows(0) throws and the
                            ' catch shows the exception.
                            ref_no = dtcus.Rows(0).Item("reference_no").ToString
                            strSql = "Update mman_bl_edi set voyage = '" & SqlEsc(txVoy.Text) & "' "
                            strSql = strSql & " where reference_no = '" & SqlEsc(ref_no) & "'"
                            ChkUpdate = Conn.Update_Insert_Delete_Data(strSql, SqlConn)
                        End If

                        'Chk As hman
                        ref_no = ""
                        ' House manifest headers are matched on callsign and day only, without the
                        ' port. Their first reference_no then drives updates of both the bill and
                        ' container detail tables.
                        If UCase(Trim(shman)) = "Y" Then
                            strSql = "Update hman_edi set voyage = '" & SqlEsc(txVoy.Text) & "',berth_no = '" & SqlEsc(txBerthNo.Text) & "'"
                            strSql = strSql & " where callsign = '" & SqlEsc(cmbCallsign.SelectedValue.ToString) & "' and ( year(arrival_date) = " & dtpArrival.Value.ToString("yyyy", System.Globalization.CultureInfo.InvariantCulture) & " and month(arrival_date) = " & dtpArrival.Value.ToString("MM") & _
                             " and day(arrival_date) = " & dtpArrival.Value.ToString("dd") & " )"
                            ChkUpdate = Conn.Update_Insert_Delete_Data(strSql, SqlConn)
                            strSql = " Select * from hman_edi where callsign = '" & SqlEsc(cmbCallsign.SelectedValue.ToString) & "' " & _
                            " and ( year(arrival_date) = " & dtpArrival.Value.ToString("yyyy", System.Globalization.CultureInfo.InvariantCulture) & " and month(arrival_date) = " & dtpArrival.Value.ToString("MM") & _
                             " and day(arrival_date) = " & dtpArrival.Value.ToString("dd") & " )"
                            sSQLcus = Conn.SelectDataset(strSql, "mman", SqlConn)
                            dtcus = sSQLcus.Tables("mman")
                            ref_no = dtcus.Rows(0).Item("reference_no").ToString
                            strSql = "Update hman_bl_edi set voyage = '" & SqlEsc(txVoy.Text) & "' "
                            strSql = strSql & " where reference_no = '" & SqlEsc(ref_no) & "' "
                            ChkUpdate = Conn.Update_Insert_Delete_Data(strSql, SqlConn)
                            strSql = "Update hman_cont_det set voyage = '" & SqlEsc(txVoy.Text) & "' "
                            strSql = strSql & " where reference_no = '" & SqlEsc(ref_no) & "' "
                            ChkUpdate = Conn.Update_Insert_Delete_Data(strSql, SqlConn)
                        End If

                        ref_no = ""
                        ' Baplie headers are matched on callsign and day, and the first header's
                        ' reference_no updates baplie_bl_edi.
                        If UCase(Trim(sbaplie)) = "Y" Then
                            strSql = "Update baplie_edi set voyage = '" & SqlEsc(txVoy.Text) & "',berth_no = '" & SqlEsc(txBerthNo.Text) & "'"
                            strSql = strSql & " where callsign = '" & SqlEsc(cmbCallsign.SelectedValue.ToString) & "' " & _
                            " and ( year(arrival_date) = " & dtpArrival.Value.ToString("yyyy", System.Globalization.CultureInfo.InvariantCulture) & " and month(arrival_date) = " & dtpArrival.Value.ToString("MM") & _
                             " and day(arrival_date) = " & dtpArrival.Value.ToString("dd") & " )"
                            ChkUpdate = Conn.Update_Insert_Delete_Data(strSql, SqlConn)
                            strSql = " Select * from baplie_edi where callsign = '" & SqlEsc(cmbCallsign.SelectedValue.ToString) & "'" & _
                            " and ( year(arrival_date) = " & dtpArrival.Value.ToString("yyyy", System.Globalization.CultureInfo.InvariantCulture) & " and month(arrival_date) = " & dtpArrival.Value.ToString("MM") & _
                             " and day(arrival_date) = " & dtpArrival.Value.ToString("dd") & " )"

                            sSQLcus = Conn.SelectDataset(strSql, "clis", SqlConn)
                            dtcus = sSQLcus.Tables("clis")
                            ref_no = dtcus.Rows(0).Item("reference_no").ToString
                            strSql = "Update baplie_bl_edi set voyage = '" & SqlEsc(txVoy.Text) & "' "
                            strSql = strSql & " where reference_no = '" & SqlEsc(ref_no) & "'"
                            ChkUpdate = Conn.Update_Insert_Delete_Data(strSql, SqlConn)
                        End If
                    End If

                End If
            End If

            ' ChkUpdate is True if the insert, update or last child statement succeeded.
            If ChkUpdate Then
                MsgBox("Update Success")
            Else
                MsgBox("Update Unsuccess")
            End If

            Conn.CloseConnection(SqlConn)

        Catch ex As Exception
            ' Any error shows the full exception text. The connection is closed, and EmptyField
            ' still runs after the Try.
            MsgBox(ex.ToString)
            Conn.CloseConnection(SqlConn)
        End Try
        ' Runs after both success and failure, so the operator re-enters or re-loads data for the
        ' next save.
        EmptyField()
    End Sub

    ''' <summary>
    ''' Reloads the indicator list every time it opens; the description is shown and the indicator
    ''' code is the SelectedValue used when saving.
    ''' </summary>
    Private Sub cmbProcess_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProcess.DropDown
        Dim strSql As String = ""
        strSql = " Select processing_desc,processing_indicator  from processing_indicator "
        Set_Dropdown(strSql, "tblprocessing_indicator", cmbProcess, "processing_desc", "processing_indicator")
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        EmptyField()
    End Sub

    ''' <summary>
    ''' An empty port passes. An unknown one warns and hands the box to SelectAgain, whose action
    ''' depends on that helper.
    ''' </summary>
    Private Sub txPOD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txPOD.Leave
        If ValidatePort(txPOD.Text) = True Then
        Else
            MessageBox.Show("ไม่พบ Port นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
            SelectAgain(txPOD)
        End If
    End Sub

    ''' <summary>
    ''' Opens the vessel picker in "VSS" mode and, if it leaves sSeq non-empty, loads that
    ''' vessel_edi row into the form.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        sCaseSelectVSL = "VSS"
        frmSelectVessel.ShowDialog()
        If Not sSeq = "" Then
            Dim sSQLVESS As New DataSet
            Dim dtVESS As New DataTable
            ' sSeq goes into the query without quotes, as a number.
            Dim sSQLVESS_ As String = " Select * from vessel_edi Where seq_no = " & sSeq
            SqlConn = Conn.OpenConnection("")
            sSQLVESS = Conn.SelectDataset(sSQLVESS_, "vessel_edi", SqlConn)
            dtVESS = sSQLVESS.Tables("vessel_edi")
            Conn.CloseConnection(SqlConn)
            For Each drVESS As Object In dtVESS.Rows
                Dim sSQL, sSQLArr, sSQLShip As String
                sSQL = ""
                sSQL = " Select * from callsign where callsign = '" & SqlEsc(drVESS("callsign").ToString) & "'"
                ' The callsign list is bound to just this row with the code as display, so the
                ' text becomes the bare callsign. Later handlers that need a bar skip it.
                Call Set_Dropdown(sSQL, "callsign", cmbCallsign, "callsign", "callsign")
                txCall_old.Text = drVESS("seq_no").ToString

                Dim sSQLCallsign_ As New DataSet
                Dim dtCallsign_ As New DataTable
                ' Only the tonnage and nationality fields come from the callsign table; the vessel
                ' name and agent code come from the stored schedule row below.
                SqlConn = Conn.OpenConnection("")
                sSQLCallsign_ = Conn.SelectDataset(sSQL, "callsigns", SqlConn)
                dtCallsign_ = sSQLCallsign_.Tables("callsigns")
                For Each dr In dtCallsign_.Rows
                    txNational.Text = dr.Item("nationality").ToString
                    txDead.Text = dr.Item("dwt").ToString
                    txNet.Text = dr.Item("nrt").ToString
                    txGross.Text = dr.Item("grt").ToString
                Next
                Conn.CloseConnection(SqlConn)

                ' Binding the indicator list to the stored code alone makes it the selected value
                ' that a later save sends.
                sSQLArr = " Select processing_desc,processing_indicator  from processing_indicator where processing_indicator = '" & SqlEsc(drVESS("processing_indicator").ToString) & "'"
                Call Set_Dropdown(sSQLArr, "tblprocessing_indicator", cmbProcess, "processing_desc", "processing_indicator")

                txTypeTransport.Text = drVESS("type_of_transport").ToString

                Dim sSQLShipagent As New DataSet
                Dim dtShipagent As New DataTable
                sSQLShip = " Select * from shipagent where shipagent_code = '" & SqlEsc(drVESS("shipagent_code").ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                sSQLShipagent = Conn.SelectDataset(sSQLShip, "shipagent", SqlConn)
                dtShipagent = sSQLShipagent.Tables("shipagent")
                For Each drRows As Object In dtShipagent.Rows
                    txShipname.Text = drRows("shipagent_name").ToString
                Next
                Conn.CloseConnection(SqlConn)

                ' Agent code, tax id and branch are taken from the saved row, not from the current
                ' ship agent record.
                txShipCode.Text = drVESS("shipagent_code").ToString
                txShipTaxno.Text = drVESS("shipagent_tax_id").ToString
                txBranch.Text = drVESS("shipagent_branch").ToString
                txVessel.Text = drVESS("vessel").ToString
                txUserid.Text = drVESS("user_id").ToString
                txRcvno.Text = drVESS("received_ctrn_no").ToString
                txVoy.Text = drVESS("voyage").ToString
                txPOD.Text = drVESS("port_of_discharge").ToString
                ' Dates are parsed from the row value's string form by CDate. A NULL gives "" and
                ' makes CDate fail, and this handler has no Try.
                dtpArrival.Value = CDate(drVESS("arrival_date").ToString)
                dtp_lUpdate.Value = CDate(drVESS("last_update").ToString)
                txlUpdate.Text = drVESS("last_user").ToString
                txBerthNo.Text = drVESS("berth_no").ToString
            Next
            Conn.CloseConnection(SqlConn)
        End If
    End Sub

    Private Sub cmbProcess_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbProcess.KeyDown
        DDLshowlist(cmbProcess, e)
    End Sub


    ''' <summary>
    ''' Lists every berth as "BerthNo | BerthName", with BerthNo as the value.
    ''' </summary>
    Private Sub txBerthNo_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles txBerthNo.DropDown
        Dim strSql As String = ""
        strSql = " Select BerthNo+' | '+BerthName as Show,BerthNo  from BerthNumber "
        Set_Dropdown(strSql, "BerthNumber", txBerthNo, "Show", "BerthNo")
    End Sub
    Private Sub txBerthNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txBerthNo.KeyDown
        DDLshowlist(txBerthNo, e)
    End Sub
    ''' <summary>
    ''' Cuts the text to the berth code, then validates it. For "B1 | North Quay" the lookup on "B1
    ''' " finds B1, the text becomes "B1" and validation passes. If the code isn't found, the text
    ''' keeps its bar and validation fails.
    ''' </summary>
    Private Sub txBerthNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txBerthNo.Leave
        Dim strSql As String = ""
        Dim AnyData() As String = Split(Me.txBerthNo.Text, "|")
        ' There is no bar check here; a bare code simply looks itself up. Empty text matches no
        ' row and stays empty, which ValidateBerth accepts.
        strSql = " Select BerthNo+' | '+BerthName as Show,BerthNo  from BerthNumber where BerthNo = '" & SqlEsc(AnyData(0)) & "'"
        Set_Dropdown2(strSql, "BerthNumber", txBerthNo, "BerthNo")
        If ValidateBerth(txBerthNo.Text) = True Then
        Else
            MessageBox.Show("ไม่พบ Berth No นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
            SelectAgain(txBerthNo)
        End If
    End Sub
    ''' <summary>
    ''' Repeats the cut without validating. Whichever of Leave or LostFocus runs second sees only
    ''' the bare code and rewrites it with the same value.
    ''' </summary>
    Private Sub txBerthNo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txBerthNo.LostFocus
        Dim strSql As String = ""
        Dim AnyData() As String = Split(Me.txBerthNo.Text, "|")
        strSql = " Select BerthNo+' | '+BerthName as Show,BerthNo  from BerthNumber where BerthNo = '" & SqlEsc(AnyData(0)) & "'"
        Set_Dropdown2(strSql, "BerthNumber", txBerthNo, "BerthNo")
    End Sub
End Class
