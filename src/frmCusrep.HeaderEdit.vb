' Lets a user edit a CUSREP header and fills several form boxes from lookup tables. The save
' handler reads the stored record, writes one tblLogEditField row for each field whose new value
' differs, and then rewrites the cusrep_edi header in one UPDATE. The ship-agent combo handlers
' copy name and branch from shipagent by tax id, and the callsign handlers copy vessel,
' nationality and tonnages from callsign. All handlers share the form-level sqlconn, opening it
' before their queries and closing it afterwards, including after a caught error. Every value
' typed into SQL text goes through SqlQuote, and every tonnage goes through SqlNumber.
Imports ZenneLin.modGParam
Imports System.Data.SqlClient
Imports System.Globalization
Partial Public Class frmCusrep
    Inherits System.Windows.Forms.Form

#Region "connection"
#End Region

    ''' <summary>
    ''' Doubles each single quote so the text can sit inside a quoted SQL literal; for example
    ''' O'Neil becomes O''Neil. Text with no quote is returned unchanged.
    ''' </summary>
    Private Shared Function SqlQuote(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Turns a tonnage box into a plain invariant-culture number for an unquoted SQL value. Commas
    ''' are removed first because NumberStyles.Float allows a sign, a decimal point, an exponent and
    ''' surrounding spaces, but no group separators.
    ''' </summary>
    Private Shared Function SqlNumber(ByVal value As String) As String
        ' Worked example: "1,234.50" becomes "1234.50", parses to 1234.50 and prints back as
        ' "1234.50", because Decimal keeps its scale. An empty or non-numeric box throws a
        ' FormatException here.
        Dim number As Decimal = Decimal.Parse(Replace(value, ",", ""), NumberStyles.Float, CultureInfo.InvariantCulture)
        Return number.ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Saves header edits in a fixed order: it reads the old values, parses the three tonnages,
    ''' writes one log row per changed field, rewrites the header, and finally locks the edit
    ''' controls. Each statement runs through its own Conn.Update_Insert_Delete_Data call on the
    ''' shared sqlconn.
    ''' </summary>
    Private Sub btSEdit_Click(sender As System.Object, e As System.EventArgs) Handles btSEdit.Click
        Dim sChgDT As DateTime
        Dim bbreturn As Boolean = False
        Dim User_port_idTmp, XML_user_port_idTmp As String
        Dim received_ctrn_noTmp As String = ""
        Dim vesselTmp, voyageTmp As String
        Dim XML_user_idTmp, shipagent_tax_idTmp, shipagent_branchtmp, callsign As String
        Dim nrtTmp As String
        Dim nationality, grt, dwt As String
        User_port_idTmp = ""
        XML_user_port_idTmp = ""
        vesselTmp = ""
        voyageTmp = ""
        XML_user_idTmp = ""
        shipagent_tax_idTmp = ""
        shipagent_branchtmp = ""
        nrtTmp = ""
        nationality = ""
        grt = ""
        dwt = ""
        callsign = ""
        Try
            sqlconn = Conn.OpenConnection("")
            Dim strSql As String
            ' The header is joined to its detail rows, so one header can give several rows. Each
            ' of them carries the same header columns.
            strSql = "Select * from cusrep_edi a,cusrep_det_edi b Where a.reference_no = b.reference_no  and a.reference_no = '" & SqlQuote(txRefno.Text) & "'"
            ds = Conn.SelectDataset(strSql, "Edit", sqlconn)
            dt = ds.Tables("Edit")

            ' Each row overwrites the locals, so the last row's values win. If no row matches,
            ' every old value stays empty.
            For Each dr In dt.Rows
                received_ctrn_noTmp = dr.Item("received_ctrn_no").ToString
                callsign = dr.Item("callsign").ToString
                voyageTmp = dr.Item("voyage").ToString
                XML_user_idTmp = dr.Item("user_id").ToString
                shipagent_tax_idTmp = dr.Item("shipagent_tax_id").ToString
                shipagent_branchtmp = dr.Item("shipagent_branch").ToString
                nrtTmp = dr.Item("nrt").ToString
                nationality = dr.Item("nationality").ToString
                grt = dr.Item("grt").ToString
                dwt = dr.Item("dwt").ToString
                vesselTmp = dr.Item("vessel").ToString
            Next
            Dim sUpdateSql As String
            Dim sFieldEditName As String
            sUpdateSql = ""
            sFieldEditName = ""
            ' The tonnages are parsed before any write, so a bad box sends control to the Catch
            ' before any log row or update is issued.
            Dim sNrtNum As String = SqlNumber(txNet.Text)
            Dim sGrtNum As String = SqlNumber(txGross.Text)
            Dim sDwtNum As String = SqlNumber(txDead.Text)
            ' For the first seven fields, an empty old value skips logging, an equal value skips
            ' it, and only a non-empty, different old value adds a log row. The comparison is
            ' exact and case-sensitive.
            If received_ctrn_noTmp = "" Then

            ElseIf received_ctrn_noTmp = txRCVNO.Text Then

            Else
                sFieldEditName = "Receive Control No"
                sUpdateSql = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                sUpdateSql = sUpdateSql & "VALUES('CUSREP','" & SqlQuote(txRefno.Text) & "','" & sFieldEditName & "','" & SqlQuote(received_ctrn_noTmp) & "','" & SqlQuote(txRCVNO.Text) & "','" & SqlQuote(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(sUpdateSql, sqlconn)
            End If

            If callsign = "" Then

            ElseIf callsign = cbCallsign.Text Then

            Else
                sFieldEditName = "Callsign"
                sUpdateSql = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                sUpdateSql = sUpdateSql & "VALUES('CUSREP','" & SqlQuote(txRefno.Text) & "','" & sFieldEditName & "','" & SqlQuote(callsign) & "','" & SqlQuote(cbCallsign.Text) & "','" & SqlQuote(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(sUpdateSql, sqlconn)
            End If

            If vesselTmp = "" Then

            ElseIf vesselTmp = txVessel.Text Then

            Else
                sFieldEditName = "Vessel"
                sUpdateSql = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                sUpdateSql = sUpdateSql & "VALUES('CUSREP','" & SqlQuote(txRefno.Text) & "','" & sFieldEditName & "','" & SqlQuote(vesselTmp) & "','" & SqlQuote(txVessel.Text) & "','" & SqlQuote(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(sUpdateSql, sqlconn)
            End If

            If voyageTmp = "" Then

            ElseIf voyageTmp = txVoy.Text Then

            Else
                sFieldEditName = "Voyage"
                sUpdateSql = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                sUpdateSql = sUpdateSql & "VALUES('CUSREP','" & SqlQuote(txRefno.Text) & "','" & sFieldEditName & "','" & SqlQuote(voyageTmp) & "','" & SqlQuote(txVoy.Text) & "','" & SqlQuote(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(sUpdateSql, sqlconn)
                Dim sUpdateDet As String
                ' cusrep_det_edi takes the voyage only when the old value was non-empty and
                ' differs; the header update below always sets it.
                sUpdateDet = "Update cusrep_det_edi Set voyage = '" & SqlQuote(txVoy.Text) & "'"
                sUpdateDet = sUpdateDet & " Where reference_no = '" & SqlQuote(txRefno.Text) & "'"
                Conn.Update_Insert_Delete_Data(sUpdateDet, sqlconn)

            End If

            If XML_user_idTmp = "" Then

            ElseIf XML_user_idTmp = txUserid.Text Then

            Else
                sFieldEditName = "XML User Id"
                sUpdateSql = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                sUpdateSql = sUpdateSql & "VALUES('CUSREP','" & SqlQuote(txRefno.Text) & "','" & sFieldEditName & "','" & SqlQuote(XML_user_idTmp) & "','" & SqlQuote(txUserid.Text) & "','" & SqlQuote(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(sUpdateSql, sqlconn)
            End If
            If shipagent_tax_idTmp = "" Then

            ElseIf shipagent_tax_idTmp = txShipId.Text Then

            Else
                sFieldEditName = "Ship Agent Tax ID"
                sUpdateSql = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                sUpdateSql = sUpdateSql & "VALUES('CUSREP','" & SqlQuote(txRefno.Text) & "','" & sFieldEditName & "','" & SqlQuote(shipagent_tax_idTmp) & "','" & SqlQuote(txShipId.Text) & "','" & SqlQuote(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(sUpdateSql, sqlconn)
            End If

            If shipagent_branchtmp = "" Then

            ElseIf shipagent_branchtmp = txShipBranch.Text Then

            Else
                sFieldEditName = "Ship Agent Branch"
                sUpdateSql = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                sUpdateSql = sUpdateSql & "VALUES('CUSREP','" & SqlQuote(txRefno.Text) & "','" & sFieldEditName & "','" & SqlQuote(shipagent_branchtmp) & "','" & SqlQuote(txShipBranch.Text) & "','" & SqlQuote(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(sUpdateSql, sqlconn)
            End If
            ' Nationality and the three tonnages have no empty-old check. A change from an empty
            ' stored value to a typed value is therefore logged too.
            If nationality = txNational.Text Then

            Else
                sFieldEditName = "Nationality"
                sUpdateSql = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                sUpdateSql = sUpdateSql & "VALUES('CUSREP','" & SqlQuote(txRefno.Text) & "','" & sFieldEditName & "','" & SqlQuote(nationality) & "','" & SqlQuote(txNational.Text) & "','" & SqlQuote(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(sUpdateSql, sqlconn)
            End If
            ' The comparison is between strings, not numbers. If the stored nrt prints as
            ' "1234.50" and the box shows "1,234.50", the two differ and a log row is written even
            ' though the number is the same.
            If nrtTmp = txNet.Text Then

            Else
                sFieldEditName = "Net Register Tonnage"
                sUpdateSql = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                sUpdateSql = sUpdateSql & "VALUES('CUSREP','" & SqlQuote(txRefno.Text) & "','" & sFieldEditName & "','" & SqlQuote(nrtTmp) & "','" & SqlQuote(txNet.Text) & "','" & SqlQuote(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(sUpdateSql, sqlconn)
            End If

            If grt = txGross.Text Then

            Else
                sFieldEditName = "Gross Register Tonnage"
                sUpdateSql = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                sUpdateSql = sUpdateSql & "VALUES('CUSREP','" & SqlQuote(txRefno.Text) & "','" & sFieldEditName & "','" & SqlQuote(grt) & "','" & SqlQuote(txGross.Text) & "','" & SqlQuote(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(sUpdateSql, sqlconn)
            End If

            If dwt = txDead.Text Then

            Else
                sFieldEditName = "Dead Weight Tonnage"
                sUpdateSql = "INSERT INTO tblLogEditField(DocType,RefNo,FieldNameEdit,OldData,NewData,LastUser,LastUpdate) "
                sUpdateSql = sUpdateSql & "VALUES('CUSREP','" & SqlQuote(txRefno.Text) & "','" & sFieldEditName & "','" & SqlQuote(dwt) & "','" & SqlQuote(txDead.Text) & "','" & SqlQuote(sLoginUser) & "',getdate())"
                Conn.Update_Insert_Delete_Data(sUpdateSql, sqlconn)
            End If
            ' The header update always writes every edited column, whether or not any log row was
            ' written. Text columns are quoted, while nrt, grt and dwt are the unquoted strings
            ' from SqlNumber.
            sUpdateSql = "Update cusrep_edi Set received_ctrn_no = '" & SqlQuote(txRCVNO.Text) & "',shipagent_tax_id = '" & SqlQuote(txShipId.Text) & "'"
            sUpdateSql = sUpdateSql & ",shipagent_branch = '" & SqlQuote(txShipBranch.Text) & "',user_id = '" & SqlQuote(txUserid.Text) & "',callsign = '" & SqlQuote(cbCallsign.Text) & "',voyage = '" & SqlQuote(txVoy.Text) & "',vessel = '" & SqlQuote(txVessel.Text) & "'"
            ' If any tonnage box is empty or non-numeric, SqlNumber throws before the log rows
            ' and the Catch shows the error, so nothing is written.
            sUpdateSql = sUpdateSql & ",nationality = '" & SqlQuote(txNational.Text) & "',nrt = " & sNrtNum & ",grt = " & sGrtNum & " ,dwt = " & sDwtNum
            sUpdateSql = sUpdateSql & " Where reference_no = '" & SqlQuote(txRefno.Text) & "'"
            ' Only the result of this final update decides which message is shown. The results of
            ' the earlier log inserts are not checked.
            bbreturn = Conn.Update_Insert_Delete_Data(sUpdateSql, sqlconn)
            If bbreturn = True Then
                MsgBox("Save Edit Success")
            Else
                MsgBox("Save Edit Unsuccess")
            End If
            Conn.CloseConnection(sqlconn)
        Catch ex As Exception
            ' The full exception text, including the stack trace, is shown to the user.
            MsgBox("Save Edit Error : " & ex.ToString)
            Conn.CloseConnection(sqlconn)
        End Try
        ' These lines run after both success and error, so the listed controls are locked in
        ' either case. Other edited boxes, such as vessel, branch and the tonnages, are not
        ' touched here.
        txRCVNO.ReadOnly = True
        cbCallsign.Enabled = False
        txVoy.Enabled = False
        txUserid.Enabled = False
        txShipId.Enabled = False
        btSEdit.Enabled = False
    End Sub

    ''' <summary>
    ''' Fills the ship-agent list with names shown and tax ids as values. When a tax id is already
    ''' typed, it also tries to reselect the matching entry after the list is rebuilt.
    ''' </summary>
    Private Sub txShipId_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles txShipId.DropDown
        Dim tmpSql As String = ""
        Dim idx As Integer

        Dim sTmp As String
        If txShipId.Text = "" Then
            tmpSql = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            Call Set_Dropdown(tmpSql, "shipagent", txShipId, "Show", "tax_id")
        Else
            tmpSql = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            sTmp = ""
            ' SetCursorDDL receives the same base query plus a tax_id filter, and its result is
            ' used as the text to search for in the rebuilt list.
            sTmp = SetCursorDDL(tmpSql, "shipagent_", " and tax_id = '" & SqlQuote(txShipId.Text) & "'")
            Call Set_Dropdown(tmpSql, "shipagent", txShipId, "Show", "tax_id")
            ' The search starts after index 1 when the list has more than two items, and from the
            ' top otherwise. For example, with five items the search begins at item 2.
            idx = Me.txShipId.FindStringExact(sTmp, If(Me.txShipId.Items.Count > 2, 1, -1))
            ' Only an index above 0 is applied, so a match on the first item never changes the
            ' selection.
            If idx > 0 Then
                txShipId.SelectedIndex = idx
            End If
        End If
    End Sub

    Private Sub txShipId_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txShipId.KeyDown
        DDLshowlist(txShipId, e)
    End Sub

    ''' <summary>
    ''' When a value is selected, the list is rebuilt from shipagent rows for that tax id through
    ''' Set_Dropdown2. When the box is empty, the name is cleared, but the branch is left as it is.
    ''' </summary>
    Private Sub txShipId_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txShipId.LostFocus
        Dim tmpSql As String = ""
        If txShipId.Text <> "" Then
            ' This branch is taken when SelectedValue is DBNull, Nothing, or prints as an empty
            ' string, and in that case nothing happens.
            If IsDBNull(txShipId.SelectedValue) = True OrElse txShipId.SelectedValue Is Nothing OrElse txShipId.SelectedValue.ToString = Nothing Then
            Else
                tmpSql = " Select tax_id from shipagent where tax_id = '" & SqlQuote(txShipId.SelectedValue.ToString) & "'"
                Call Set_Dropdown2(tmpSql, "shipagent", txShipId, "tax_id")
            End If
        Else
            txShipName.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Copies the agent name and branch for the selected tax id. In WinForms, SelectedValueChanged
    ''' also fires when code changes the selection, such as when the list is refilled.
    ''' </summary>
    Private Sub txShipId_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txShipId.SelectedValueChanged
        Dim tmpSql As String = ""
        Dim tmpDs As New DataSet
        Dim tmpdt As New DataTable
        If txShipId.Text <> "" Then
            If IsDBNull(txShipId.SelectedValue) = True OrElse txShipId.SelectedValue Is Nothing OrElse txShipId.SelectedValue.ToString = Nothing Then
            Else
                tmpSql = " Select shipagent_code,shipagent_name ,shipagent_branch  from shipagent Where tax_id = '" & SqlQuote(txShipId.SelectedValue.ToString) & "'"
                sqlconn = Conn.OpenConnection("")
                tmpDs = Conn.SelectDataset(tmpSql, "Type", sqlconn)
                tmpdt = tmpDs.Tables("Type")

                ' If several agents share the tax id, the last one wins. If none match, both boxes
                ' keep their old text.
                For Each tmpDr As Object In tmpdt.Rows
                    txShipName.Text = tmpDr("shipagent_name").ToString
                    txShipBranch.Text = tmpDr("shipagent_branch").ToString
                Next
                Conn.CloseConnection(sqlconn)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does the same lookup as SelectedValueChanged, but WinForms raises this event only when the
    ''' user commits a choice.
    ''' </summary>
    Private Sub txShipId_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles txShipId.SelectionChangeCommitted
        Dim tmpSql As String = ""
        Dim tmpDs As New DataSet
        Dim tmpdt As New DataTable

        If txShipId.Text <> "" Then
            If IsDBNull(txShipId.SelectedValue) = True OrElse txShipId.SelectedValue Is Nothing OrElse txShipId.SelectedValue.ToString = Nothing Then
            Else
                tmpSql = " Select shipagent_code,shipagent_name ,shipagent_branch  from shipagent Where tax_id = '" & SqlQuote(txShipId.SelectedValue.ToString) & "'"
                sqlconn = Conn.OpenConnection("")
                tmpDs = Conn.SelectDataset(tmpSql, "Type", sqlconn)
                tmpdt = tmpDs.Tables("Type")

                For Each tmpDr As Object In tmpdt.Rows
                    txShipName.Text = tmpDr("shipagent_name").ToString
                    txShipBranch.Text = tmpDr("shipagent_branch").ToString
                Next
                Conn.CloseConnection(sqlconn)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Acts only when the text contains a pipe. The part before the first pipe is taken as the
    ''' callsign, and the list is rebuilt through Set_Dropdown2 from callsign rows with that code.
    ''' </summary>
    Private Sub cbCallsign_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCallsign.Leave
        Dim tmpSql As String = ""
        ' Worked example: "ABCD|Some Vessel" splits into two parts, so UBound is 1 and "ABCD" is
        ' used. Plain "ABCD" gives UBound 0, so nothing happens.
        Dim tmpStr() As String = Split(cbCallsign.Text, "|")
        Dim ct As Integer
        ct = UBound(tmpStr)
        If UBound(tmpStr) > 0 Then
            tmpSql = " Select * from callsign where callsign = '" & SqlQuote(tmpStr(0)) & "'"
            Call Set_Dropdown2(tmpSql, "callsign", cbCallsign, "callsign")
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the list like the Leave handler, then copies vessel, nationality and the three
    ''' tonnages from the callsign table into the form. These are the values that btSEdit_Click
    ''' later compares and parses.
    ''' </summary>
    Private Sub cbCallsign_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCallsign.LostFocus
        Dim tmpSql As String = ""
        Dim tmpStr() As String = Split(cbCallsign.Text, "|")
        Dim ct As Integer

        ct = UBound(tmpStr)
        If UBound(tmpStr) > 0 Then
            tmpSql = " Select * from callsign where callsign = '" & SqlQuote(tmpStr(0)) & "'"
            Call Set_Dropdown2(tmpSql, "callsign", cbCallsign, "callsign")

            Try
                sqlconn = Conn.OpenConnection("")
                Dim strSql As String
                strSql = " Select * from callsign where callsign = '" & SqlQuote(tmpStr(0)) & "'"
                sSQLrec = Conn.SelectDataset(strSql, "callsign", sqlconn)
                dt = sSQLrec.Tables("callsign")
                ' The last matching row wins. A null tonnage prints as an empty string, and an
                ' empty tonnage box makes SqlNumber throw on save.
                For Each dr In dt.Rows
                    txVessel.Text = dr.Item("vessel").ToString
                    txNational.Text = dr.Item("nationality").ToString
                    txDead.Text = dr.Item("dwt").ToString
                    txNet.Text = dr.Item("nrt").ToString
                    txGross.Text = dr.Item("grt").ToString
                Next
                Conn.CloseConnection(sqlconn)


            Catch ex As Exception
                ' Any error during the lookup is dropped after the connection is closed, and the
                ' boxes keep whatever they held.
                Conn.CloseConnection(sqlconn)

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Fills the vessel and tonnage boxes from the callsign table whenever the selection changes.
    ''' The split rule is the same as in cbCallsign_Leave, so only text containing a pipe starts the
    ''' lookup.
    ''' </summary>
    Private Sub cbCallsign_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCallsign.SelectedValueChanged
        Dim tmpSql As String = ""
        Dim tmpStr() As String
        Dim shipagent_tax_id, shipagent_branch, shipagent_name, user_id, nationality, nrt, grt As String
        Dim ct As Integer
        Dim cus_agent As String = ""

        shipagent_tax_id = ""
        shipagent_branch = ""
        shipagent_name = ""
        user_id = ""
        nationality = ""
        nrt = ""
        grt = ""
        tmpStr = Split(cbCallsign.Text, "|")
        ct = UBound(tmpStr)

        ' Unlike the Leave and LostFocus handlers, this one does not rebuild the list; it only
        ' copies the callsign row into the form.
        If UBound(tmpStr) > 0 Then
            Try
                sqlconn = Conn.OpenConnection("")
                Dim strSql As String
                strSql = " Select * from callsign where callsign = '" & SqlQuote(tmpStr(0)) & "'"
                sSQLrec = Conn.SelectDataset(strSql, "callsign", sqlconn)
                dt = sSQLrec.Tables("callsign")
                For Each dr In dt.Rows
                    txVessel.Text = dr.Item("vessel").ToString
                    txNational.Text = dr.Item("nationality").ToString
                    txDead.Text = dr.Item("dwt").ToString
                    txNet.Text = dr.Item("nrt").ToString
                    txGross.Text = dr.Item("grt").ToString
                Next
                Conn.CloseConnection(sqlconn)


            Catch ex As Exception
                Conn.CloseConnection(sqlconn)

            End Try

        End If


    End Sub

    ''' <summary>
    ''' Does the same callsign lookup as SelectedValueChanged, but WinForms raises this event only
    ''' when the user commits a choice.
    ''' </summary>
    Private Sub cbCallsign_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCallsign.SelectionChangeCommitted
        Dim tmpSql As String = ""
        Dim tmpStr() As String
        Dim shipagent_tax_id, shipagent_branch, shipagent_name, user_id, nationality, nrt, grt As String
        Dim ct As Integer
        Dim cus_agent As String = ""

        shipagent_tax_id = ""
        shipagent_branch = ""
        shipagent_name = ""
        user_id = ""
        nationality = ""
        nrt = ""
        grt = ""
        tmpStr = Split(cbCallsign.Text, "|")
        ct = UBound(tmpStr)

        If UBound(tmpStr) > 0 Then


            Try
                sqlconn = Conn.OpenConnection("")
                Dim strSql As String
                strSql = " Select * from callsign where callsign = '" & SqlQuote(tmpStr(0)) & "'"
                sSQLrec = Conn.SelectDataset(strSql, "callsign", sqlconn)
                dt = sSQLrec.Tables("callsign")
                For Each dr In dt.Rows
                    txVessel.Text = dr.Item("vessel").ToString
                    txNational.Text = dr.Item("nationality").ToString
                    txDead.Text = dr.Item("dwt").ToString
                    txNet.Text = dr.Item("nrt").ToString
                    txGross.Text = dr.Item("grt").ToString
                Next
                Conn.CloseConnection(sqlconn)


            Catch ex As Exception
                Conn.CloseConnection(sqlconn)

            End Try




        End If


    End Sub

    ''' <summary>
    ''' ShowDialog blocks this form until frmChg1 is closed.
    ''' </summary>
    Private Sub btAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        frmChg1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Reformats a non-empty value through gen.FormatNumber with format argument "3".
    ''' </summary>
    Private Sub txHBLNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txHBLNo.Leave

        If txHBLNo.Text <> "" Then
            Try
                txHBLNo.Text = gen.FormatNumber(txHBLNo.Text, "3")
            Catch ex As Exception
                ' Shows a Thai message saying only digits may be entered, then hands the box to
                ' SelectAgain so the user can retype it.
                MsgBox("ป้อนได้เฉพาะตัวเลขเท่านั้น")
                SelectAgain(txHBLNo)
                Exit Sub
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Uses the same reformat-or-reselect rule as txHBLNo_Leave; an empty box is left alone.
    ''' </summary>
    Private Sub txMBLNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txMBLNo.Leave
        If txMBLNo.Text <> "" Then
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
    ''' Uses the same reformat-or-reselect rule as txHBLNo_Leave, applied to the container number
    ''' box.
    ''' </summary>
    Private Sub txContNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txContNo.Leave
        If txContNo.Text <> "" Then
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
