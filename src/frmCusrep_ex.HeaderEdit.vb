' Saves header edits to a customs report in cusrep_edi, matched by the reference number in
' txRefno, and fills the ship agent and callsign pickers and the fields that depend on them from
' lookup tables. btSEdit_Click reads the stored values first and writes one tblLogEditField row
' per changed field. It can also rewrite the voyage on cusrep_det_edi, and it ends with one header
' UPDATE, after which it locks several controls. The ship agent combo fills txShipName and
' txShipBranch by tax_id, and the callsign combo fills vessel, nationality and tonnages from the
' callsign table. Every database handler opens and closes the shared SqlConn itself.
Imports System.IO.Path
Imports System.Data.SqlClient
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports excel = Microsoft.Office.Interop.Excel  ' add .net (Microsoft Excel 14.0 Object Library) reference 

Partial Public Class frmCusrep_ex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a '...' SQL literal, e.g. O'Neil
    ''' becomes O''Neil; every text value spliced into SQL in this class goes through here.
    ''' </summary>
    Private Function SqlStr(ByVal value As String) As String
        Return Strings.Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Removes thousands commas and parses with invariant culture, so "1,234.50" returns "1234.50";
    ''' the result goes into the SQL unquoted. An empty or non-numeric value throws FormatException.
    ''' </summary>
    Private Function SqlNum(ByVal value As String) As String
        Dim n As Decimal = Decimal.Parse(Strings.Replace(value, ",", ""), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture)
        Return n.ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Compares stored values with the form and logs each difference. It then writes all header
    ''' fields in one UPDATE, shows the outcome, and finally locks the edit controls whether the
    ''' save worked or failed.
    ''' </summary>
    Private Sub btSEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSEdit.Click
        Dim chg As Boolean = False
        Dim sSQL As String
        Dim crcn As String = ""
        Dim cs As String = ""
        Dim vyg As String = ""
        Dim userid As String = ""
        Dim txid As String = ""
        Dim shagbrch As String = ""
        Dim nat As String = ""
        Dim nrt As String = ""
        Dim grt As String = ""
        Dim dwt As String = ""

        Dim sql As String
        Dim fn As String
        Try

            SqlConn = Conn.OpenConnection("")
            '          update edi 
            sSQL = "Select * from cusrep_edi a,cusrep_det_edi b Where a.reference_no = b.reference_no  and a.reference_no = '" & SqlStr(txRefno.Text) & "'"
            ' The join gives one row per detail line of this reference, so a report with no detail
            ' rows returns nothing and every stored value stays "".
            ds = Conn.SelectDataset(sSQL, "Edit", SqlConn)
            dt = ds.Tables("Edit")

            ' Each row carries the same reference, and the loop keeps whatever the last row holds
            ' for each column.
            For Each dr In dt.Rows
                crcn = dr.Item("received_ctrn_no").ToString
                cs = dr.Item("callsign").ToString
                vyg = dr.Item("voyage").ToString
                userid = dr.Item("user_id").ToString
                txid = dr.Item("shipagent_tax_id").ToString
                shagbrch = dr.Item("shipagent_branch").ToString
                nrt = dr.Item("nrt").ToString
                nat = dr.Item("nationality").ToString
                grt = dr.Item("grt").ToString
                dwt = dr.Item("dwt").ToString
            Next

            sql = ""
            fn = ""
            ' These are parsed before any log row is written. The log rows still store the raw
            ' text boxes, and only the header UPDATE uses these parsed strings.
            Dim sNrt As String = SqlNum(txNet.Text)
            Dim sGrt As String = SqlNum(txGross.Text)
            Dim sDwt As String = SqlNum(txDead.Text)

            ' An empty stored value means no log row at all, even when the form now holds
            ' something; the same rule holds for callsign, voyage, user id, tax id and branch.
            If crcn = "" Then

            Else
                ' Exact string comparison, so a value that differs only in spacing still counts as
                ' a change.
                If crcn = txRCVNO.Text Then

                Else
                    ' fn is the label stored in FieldNameEdit; it is a fixed literal and is not
                    ' escaped.
                    fn = "Receive Control No"
                    sql = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                    ' getdate() stamps the row with the database server's clock, not the client's.
                    sql = sql & "VALUES('CUSREP','" & SqlStr(txRefno.Text) & "','" & fn & "','" & SqlStr(crcn) & "','" & SqlStr(txRCVNO.Text) & "','" & SqlStr(sLoginUser) & "',getdate())"
                    Conn.Update_Insert_Delete_Data(sql, SqlConn)
                End If
            End If

            If cs = "" Then

            Else
                If cs = cbCallsign.Text Then

                Else
                    fn = "Callsign"
                    sql = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                    sql = sql & "VALUES('CUSREP','" & SqlStr(txRefno.Text) & "','" & fn & "','" & SqlStr(cs) & "','" & SqlStr(cbCallsign.Text) & "','" & SqlStr(sLoginUser) & "',getdate())"
                    Conn.Update_Insert_Delete_Data(sql, SqlConn)
                End If
            End If

            If vyg = "" Then

            Else
                ' cusrep_det_edi takes the voyage only here, when the stored value was non-empty
                ' and differs; the header update below always sets it.
                If vyg = txVoy.Text Then

                Else
                    fn = "Voyage"
                    sql = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                    sql = sql & "VALUES('CUSREP','" & SqlStr(txRefno.Text) & "','" & fn & "','" & SqlStr(vyg) & "','" & SqlStr(txVoy.Text) & "','" & SqlStr(sLoginUser) & "',getdate())"
                    Conn.Update_Insert_Delete_Data(sql, SqlConn)
                    'update det
                    Dim usql As String
                    ' Sets the voyage on every detail row of this reference, not on one line.
                    usql = "Update cusrep_det_edi Set voyage = '" & SqlStr(txVoy.Text) & "'"
                    usql = usql & " Where reference_no = '" & SqlStr(txRefno.Text) & "'"
                    Conn.Update_Insert_Delete_Data(usql, SqlConn)
                End If
            End If

            If userid = "" Then

            Else
                If userid = txUserid.Text Then

                Else
                    fn = "XML User Id"
                    sql = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                    sql = sql & "VALUES('CUSREP','" & SqlStr(txRefno.Text) & "','" & fn & "','" & SqlStr(userid) & "','" & SqlStr(txUserid.Text) & "','" & SqlStr(sLoginUser) & "',getdate())"
                    Conn.Update_Insert_Delete_Data(sql, SqlConn)
                End If
            End If

            If txid = "" Then

            Else
                If txid = txShipId.Text Then

                Else
                    fn = "Ship Agent Tax ID"
                    sql = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                    sql = sql & "VALUES('CUSREP','" & SqlStr(txRefno.Text) & "','" & fn & "','" & SqlStr(txid) & "','" & SqlStr(txShipId.Text) & "','" & SqlStr(sLoginUser) & "',getdate())"
                    Conn.Update_Insert_Delete_Data(sql, SqlConn)
                End If
            End If

            If shagbrch = "" Then

            Else
                If shagbrch = txShipBranch.Text Then

                Else
                    fn = "Ship Agent Branch"
                    sql = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                    sql = sql & "VALUES('CUSREP','" & SqlStr(txRefno.Text) & "','" & fn & "','" & SqlStr(shagbrch) & "','" & SqlStr(txShipBranch.Text) & "','" & SqlStr(sLoginUser) & "',getdate())"
                    Conn.Update_Insert_Delete_Data(sql, SqlConn)
                End If
            End If

            ' From here on, empty stored values are not skipped. A report with no rows (all "")
            ' logs nationality and each tonnage whenever the form fields are non-empty.
            If nat = txNational.Text Then

            Else
                fn = "Nationality"
                sql = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                sql = sql & "VALUES('CUSREP','" & SqlStr(txRefno.Text) & "','" & fn & "','" & SqlStr(nat) & "','" & SqlStr(txNational.Text) & "','" & SqlStr(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(sql, SqlConn)
            End If

            ' The comparison is on text, so the same number written differently logs a row. For
            ' example, stored "1234.00" against typed "1,234.00" gives NewData "1,234.00".
            If nrt = txNet.Text Then

            Else
                fn = "Net Register Tonnage"
                sql = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                sql = sql & "VALUES('CUSREP','" & SqlStr(txRefno.Text) & "','" & fn & "','" & SqlStr(nrt) & "','" & SqlStr(txNet.Text) & "','" & SqlStr(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(sql, SqlConn)
            End If

            If grt = txGross.Text Then

            Else
                fn = "Gross Register Tonnage"
                sql = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                sql = sql & "VALUES('CUSREP','" & SqlStr(txRefno.Text) & "','" & fn & "','" & SqlStr(grt) & "','" & SqlStr(txGross.Text) & "','" & SqlStr(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(sql, SqlConn)
            End If

            If dwt = txDead.Text Then

            Else
                fn = "Dead Weight Tonnage"
                sql = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                sql = sql & "VALUES('CUSREP','" & SqlStr(txRefno.Text) & "','" & fn & "','" & SqlStr(dwt) & "','" & SqlStr(txDead.Text) & "','" & SqlStr(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(sql, SqlConn)
            End If

            ' If any tonnage field is empty or non-numeric, SqlNum throws before the log rows and
            ' the Catch shows the error, so nothing is written.
            sSQL = "Update cusrep_edi Set received_ctrn_no = '" & SqlStr(txRCVNO.Text) & "',shipagent_tax_id = '" & SqlStr(txShipId.Text) & "'"
            ' The vessel name is written here but is never compared or logged above.
            sSQL = sSQL & ",shipagent_branch = '" & SqlStr(txShipBranch.Text) & "',user_id = '" & SqlStr(txUserid.Text) & "',callsign = '" & SqlStr(cbCallsign.Text) & "',voyage = '" & SqlStr(txVoy.Text) & "',vessel = '" & SqlStr(txVessel.Text) & "'"
            ' nrt, grt and dwt go in as bare numbers from SqlNum, while all other columns are
            ' quoted text.
            sSQL = sSQL & ",nationality = '" & SqlStr(txNational.Text) & "',nrt = " & sNrt & ",grt = " & sGrt & " ,dwt = " & sDwt
            sSQL = sSQL & " Where reference_no = '" & SqlStr(txRefno.Text) & "'"

            ' The Boolean from Update_Insert_Delete_Data alone decides which message appears; log
            ' rows and the detail voyage update have already run either way.
            chg = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)
            If chg = True Then
                MsgBox("Save Edit Success")
            Else
                MsgBox("Save Edit Unsuccess")
            End If
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ' The full exception text, stack included, goes to the user. Statements that already
            ' ran before the failure are not undone here.
            MsgBox("Save Edit Error : " & ex.ToString)
            Conn.CloseConnection(SqlConn)

        End Try

        ' This runs after both the success path and the Catch, so the form leaves edit mode even
        ' when saving failed.
        txRCVNO.ReadOnly = True
        cbCallsign.Enabled = False
        txVoy.Enabled = False
        txUserid.Enabled = False
        txShipId.Enabled = False
        btSEdit.Enabled = False

    End Sub

    ''' <summary>
    ''' With an empty box the whole agent list loads. Otherwise SetCursorDDL looks up the display
    ''' text for the typed tax_id, and that text is used to reselect the item after the list
    ''' reloads.
    ''' </summary>
    Private Sub txShipId_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txShipId.DropDown
        Dim sql As String = ""
        Dim selidx As Integer
        Dim selectV As String

        If txShipId.Text = "" Then
            sql = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            Set_Dropdown(sql, "shipagent", txShipId, "Show", "tax_id")
        Else
            sql = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            selectV = ""
            selectV = SetCursorDDL(sql, "shipagent_", " and tax_id = '" & SqlStr(txShipId.Text) & "'")
            Set_Dropdown(sql, "shipagent", txShipId, "Show", "tax_id")
            ' The search starts after index 1 when the list has more than two items, otherwise
            ' from the start (-1).
            selidx = txShipId.FindStringExact(selectV, If(txShipId.Items.Count > 2, 1, -1))
            ' Only an index above zero is applied, so a match at index 0 or no match (-1) leaves
            ' SelectedIndex unchanged here.
            If selidx > 0 Then
                txShipId.SelectedIndex = selidx
            End If
        End If


    End Sub

    ''' <summary>
    ''' Hands every key press to DDLshowlist, which receives the combo and the key event.
    ''' </summary>
    Private Sub txShipId_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txShipId.KeyDown

        Call DDLshowlist(txShipId, e)

    End Sub

    ''' <summary>
    ''' If there is text and a real selected value, the list is reloaded with only that tax_id.
    ''' Clearing the box clears txShipName but leaves txShipBranch as it was.
    ''' </summary>
    Private Sub txShipId_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txShipId.LostFocus
        Dim sql As String = ""

        If txShipId.Text <> "" Then
            ' In VB, comparing a String with Nothing is also true for "", so an empty selected
            ' value is skipped as well as DBNull and Nothing.
            If IsDBNull(txShipId.SelectedValue) = True Or txShipId.SelectedValue Is Nothing OrElse txShipId.SelectedValue.ToString = Nothing Then

            Else
                sql = " Select tax_id from shipagent where tax_id = '" & SqlStr(txShipId.SelectedValue.ToString) & "'"
                Set_Dropdown2(sql, "shipagent", txShipId, "tax_id")

            End If
        Else
            txShipName.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Fills agent name and branch from the selected tax_id; with several agents on one tax_id, the
    ''' last row returned wins. There is no Try here, so a query failure leaves SqlConn open.
    ''' </summary>
    Private Sub txShipId_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txShipId.SelectedValueChanged
        Dim sql As String = ""
        Dim dst As DataSet = New DataSet
        Dim dtt As DataTable = New DataTable

        If txShipId.Text <> "" Then
            If IsDBNull(txShipId.SelectedValue) = True Or txShipId.SelectedValue Is Nothing OrElse txShipId.SelectedValue.ToString = Nothing Then

            Else
                sql = " Select shipagent_code,shipagent_name ,shipagent_branch  from shipagent Where tax_id = '" & SqlStr(txShipId.SelectedValue.ToString) & "'"

                SqlConn = Conn.OpenConnection("")
                dst = Conn.SelectDataset(sql, "Type", SqlConn)
                dtt = dst.Tables("Type")
                For Each drw In dtt.Rows
                    txShipName.Text = drw("shipagent_name").ToString
                    txShipBranch.Text = drw("shipagent_branch").ToString
                Next

                Conn.CloseConnection(SqlConn)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Same lookup as on value change, run when the user commits a choice from the list, so both
    ''' events fill the same two boxes.
    ''' </summary>
    Private Sub txShipId_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txShipId.SelectionChangeCommitted
        Dim sql As String = ""
        Dim dst As DataSet = New DataSet
        Dim dtt As DataTable = New DataTable

        If txShipId.Text <> "" Then
            If IsDBNull(txShipId.SelectedValue) = True Or txShipId.SelectedValue Is Nothing OrElse txShipId.SelectedValue.ToString = Nothing Then

            Else
                sql = " Select shipagent_code,shipagent_name ,shipagent_branch  from shipagent Where tax_id = '" & SqlStr(txShipId.SelectedValue.ToString) & "'"

                SqlConn = Conn.OpenConnection("")
                dst = Conn.SelectDataset(sql, "Type", SqlConn)
                dtt = dst.Tables("Type")
                For Each drw In dtt.Rows
                    txShipName.Text = drw("shipagent_name").ToString
                    txShipBranch.Text = drw("shipagent_branch").ToString
                Next

                Conn.CloseConnection(SqlConn)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Text is split on "|" and acts only when at least one "|" is present; "AB12|X" gives the key
    ''' "AB12". Plain text without "|" is left as typed.
    ''' </summary>
    Private Sub cbCallsign_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCallsign.Leave
        Dim sql As String = ""
        Dim sdvs() As String = Strings.Split(cbCallsign.Text, "|")
        If UBound(sdvs) > 0 Then
            sql = " Select * from callsign where callsign = '" & SqlStr(sdvs(0)) & "'"
            ' Reloads the combo with just the matching callsign row, keyed on the callsign column.
            Set_Dropdown2(sql, "callsign", cbCallsign, "callsign")
        End If

    End Sub

    ''' <summary>
    ''' Same reload as on Leave, plus it refills vessel, nationality and the three tonnages. These
    ''' are the values btSEdit_Click compares with the stored ones, so picking another callsign
    ''' usually produces log rows on save.
    ''' </summary>
    Private Sub cbCallsign_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCallsign.LostFocus
        Dim sql As String = ""
        Dim sdvs() As String = Strings.Split(cbCallsign.Text, "|")
        If UBound(sdvs) > 0 Then
            sql = " Select * from callsign where callsign = '" & SqlStr(sdvs(0)) & "'"
            Set_Dropdown2(sql, "callsign", cbCallsign, "callsign")
            Try
                SqlConn = Conn.OpenConnection("")
                Dim stmp As String
                stmp = " Select * from callsign where callsign = '" & SqlStr(sdvs(0)) & "'"
                sSQLrec = Conn.SelectDataset(stmp, "callsign", SqlConn)
                dt = sSQLrec.Tables("callsign")
                For Each dr In dt.Rows
                    txVessel.Text = dr.Item("vessel").ToString
                    txNational.Text = dr.Item("nationality").ToString
                    txDead.Text = dr.Item("dwt").ToString
                    txNet.Text = dr.Item("nrt").ToString
                    txGross.Text = dr.Item("grt").ToString
                Next
                Conn.CloseConnection(SqlConn)
            Catch ex As Exception
                Conn.CloseConnection(SqlConn)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Refills vessel, nationality and tonnages whenever the selected callsign changes, including
    ''' changes made by code, using the part before the first "|".
    ''' </summary>
    Private Sub cbCallsign_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbCallsign.SelectedValueChanged
        Dim sdvs() As String = Strings.Split(cbCallsign.Text, "|")

        If UBound(sdvs) > 0 Then
            Try
                SqlConn = Conn.OpenConnection("")
                Dim stmp As String
                stmp = " Select * from callsign where callsign = '" & SqlStr(sdvs(0)) & "'"
                sSQLrec = Conn.SelectDataset(stmp, "callsign", SqlConn)
                dt = sSQLrec.Tables("callsign")
                For Each dr In dt.Rows
                    txVessel.Text = dr.Item("vessel").ToString
                    txNational.Text = dr.Item("nationality").ToString
                    txDead.Text = dr.Item("dwt").ToString
                    txNet.Text = dr.Item("nrt").ToString
                    txGross.Text = dr.Item("grt").ToString
                Next
                Conn.CloseConnection(SqlConn)
            Catch ex As Exception
                Conn.CloseConnection(SqlConn)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Same refill for a selection the user commits from the list; with SelectedValueChanged it may
    ''' run twice for one pick.
    ''' </summary>
    Private Sub cbCallsign_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbCallsign.SelectionChangeCommitted
        Dim sdvs() As String = Strings.Split(cbCallsign.Text, "|")

        If UBound(sdvs) > 0 Then
            Try
                SqlConn = Conn.OpenConnection("")
                Dim stmp As String
                stmp = " Select * from callsign where callsign = '" & SqlStr(sdvs(0)) & "'"
                sSQLrec = Conn.SelectDataset(stmp, "callsign", SqlConn)
                dt = sSQLrec.Tables("callsign")
                For Each dr In dt.Rows
                    txVessel.Text = dr.Item("vessel").ToString
                    txNational.Text = dr.Item("nationality").ToString
                    txDead.Text = dr.Item("dwt").ToString
                    txNet.Text = dr.Item("nrt").ToString
                    txGross.Text = dr.Item("grt").ToString
                Next
                Conn.CloseConnection(SqlConn)
            Catch ex As Exception
                Conn.CloseConnection(SqlConn)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Shows frmChg1 modally, so control returns here only after that dialog closes.
    ''' </summary>
    Private Sub btAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        frmChg1.ShowDialog()

    End Sub

    ''' <summary>
    ''' An empty box is accepted unchanged. Other text is reformatted by gen.FormatNumber with "3",
    ''' and if that throws, a message says only digits are accepted and SelectAgain puts the user
    ''' back on the box.
    ''' </summary>
    Private Sub txHBLNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txHBLNo.Leave

        If txHBLNo.Text = "" Then
            Exit Sub

        Else

            Try
                txHBLNo.Text = gen.FormatNumber(txHBLNo.Text, "3")
            Catch ex As Exception
                MsgBox("ป้อนได้เฉพาะตัวเลขเท่านั้น")
                SelectAgain(txHBLNo)
                Exit Sub
            End Try

        End If
    End Sub
    ''' <summary>
    ''' Same rule as the house bill box, applied to the master bill number.
    ''' </summary>
    Private Sub txMBLNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txMBLNo.Leave

        If txMBLNo.Text = "" Then
            Exit Sub

        Else

            Try
                txMBLNo.Text = gen.FormatNumber(txMBLNo.Text, "3")
            Catch ex As Exception
                MsgBox("ป้อนได้เฉพาะตัวเลขเท่านั้น")
                SelectAgain(txMBLNo)
                Exit Sub
            End Try

        End If
    End Sub
    ''' <summary>
    ''' Same rule again for the container number: empty passes, otherwise format or reselect.
    ''' </summary>
    Private Sub txContNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txContNo.Leave

        If txContNo.Text = "" Then
            Exit Sub

        Else

            Try
                txContNo.Text = gen.FormatNumber(txContNo.Text, "3")
            Catch ex As Exception
                MsgBox("ป้อนได้เฉพาะตัวเลขเท่านั้น")
                SelectAgain(txContNo)
                Exit Sub
            End Try

        End If
    End Sub

End Class
