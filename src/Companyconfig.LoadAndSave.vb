' Loads and saves a company setup form that holds three things: the applicant or broker profile,
' the paths and user ID for each gateway, and the grids of running document numbers for the CAT,
' NETBAY and TRADESIAM gateways. On load, Set_DataList fills the text boxes from profile_applicant
' and backup_gateway_app. It then binds three grids through data adapters whose DataSets stay on
' the form, so later edits and row deletions can be written back. Saving replaces the single
' profile row inside a transaction and updates or inserts the CAT gateway row. When CAT is the
' default gateway, it also copies the CAT paths into xml_doc_path_app. It then pushes CAT grid
' changes through a command builder, clears all three DataSets and calls Set_DataList again. Text
' values are placed into SQL literals after SqlQuote doubles their single quotes.
Imports System.Data.SqlClient
Partial Public Class Companyconfig
    Inherits System.Windows.Forms.Form

#Region " Varable "

#End Region

#Region "codeform"

#End Region

#Region "Function "
    ''' <summary>
    ''' Doubles each apostrophe so a value can sit inside a single-quoted SQL literal, so O'Neil
    ''' becomes O''Neil. Nothing becomes an empty string. Callers add the surrounding quotes
    ''' themselves.
    ''' </summary>
    Private Function SqlQuote(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Fills every field and grid on the form from the database. btn_save_Click calls it again
    ''' after saving, once it has cleared the DataSets this method fills.
    ''' </summary>
    Private Sub Set_DataList()
        Dim sSQL, UpdateString As String
        Dim irows As Integer

        SqlConn = Conn.OpenConnection("")
        sSQL = " Select * from profile_applicant"

        ' The row count is checked first, so when profile_applicant is empty the profile boxes
        ' keep whatever they already show.
        irows = Conn.SelectData(sSQL, "profile_applicant", SqlConn)
        If irows > 0 Then
            sSQLrec = Conn.SelectDataset(sSQL, "profile_applicant", SqlConn)

            dt = sSQLrec.Tables("profile_applicant")
            ' Each row overwrites the same controls, so if the table held several rows the last
            ' one read would be shown.
            For Each dr In dt.Rows
                ' "dummy" is what btn_save_Click stores when the tax number box is blank, so here
                ' it is turned back into an empty box.
                If dr("ApplicantTaxno").ToString = "dummy" Then
                    txTaxno.Text = ""
                Else
                    txTaxno.Text = dr("ApplicantTaxno").ToString
                End If

                txBranch.Text = dr("ApplicantBranch").ToString
                txNameE.Text = dr("ApplicantNameEN").ToString
                txNameT.Text = dr("ApplicantNameTH").ToString
                txAddress.Text = dr("ApplicantAddress").ToString
                txDistrict.Text = dr("ApplicantDistrict").ToString
                txSubProvince.Text = dr("ApplicantSubprovince").ToString
                txProvince.Text = dr("ApplicantProvince").ToString
                txPostCode.Text = dr("ApplicantPostcode").ToString
                cbCountry.Text = dr("ApplicantCountry").ToString
                txBrokerno.Text = dr("BrokerTaxno").ToString
                txBrokerbranch.Text = dr("BrokerBranch").ToString
                txBrokerName.Text = dr("BrokerName").ToString
                txTSHIP.Text = dr("tship_xml_file").ToString
                txTGDS.Text = dr("tgds_xml_file").ToString
                txCancel.Text = dr("cancel_xml_file").ToString

                'gbBroker
                If dr("brokerFlag").ToString = "1" Then
                    ' Only a brokerFlag of "1" selects broker mode; "0", an empty value or NULL
                    ' all fall to applicant mode. Setting Checked here also raises the
                    ' CheckedChanged handlers, which apply the same enable states.
                    gbBroker.Enabled = True : gbApplicant.Enabled = False
                    chkApplicant.Checked = False : chkBroker.Checked = True
                Else
                    gbBroker.Enabled = False : gbApplicant.Enabled = True
                    chkApplicant.Checked = True : chkBroker.Checked = False
                End If

            Next
        End If

        Conn.CloseConnection(SqlConn)

        '--------Backup_gateway_app-----------------
        SqlConn = Conn.OpenConnection("")
        sSQL = " Select * from backup_gateway_app "
        ' Unlike the profile query, there is no row count check here, and rows are matched to a
        ' tab by their trimmed gateway name. Rows with any other gateway value are ignored.
        sSQLrec = Conn.SelectDataset(sSQL, "backup_gateway_app", SqlConn)

        dt = sSQLrec.Tables("backup_gateway_app")
        For Each dr In dt.Rows

            UpdateString = ""

            ' Trim lets a padded value such as "CAT   " from a fixed-width column still match.
            If Trim(dr("gateway").ToString) = "CAT" Then
                txt_userid_app.Text = dr("xml_user_id_appli").ToString
                txt_pathsend.Text = dr("sent_path").ToString
                txt_pathrecv.Text = dr("receive_path").ToString
                txt_audilog.Text = dr("auditlog_path").ToString

                txt_pathprogram.Text = dr("send_receive_xml").ToString
                txt_pathErrschema.Text = dr("path_receive_text_file").ToString

                ' The check boxes change only when flag_default is "1". If no row has it, they
                ' keep their earlier state; if several do, the last row read decides.
                If dr("flag_default").ToString = "1" Then
                    chkCAT.Checked = True
                    chkNB.Checked = False
                    chkTS.Checked = False
                End If

            ElseIf Trim(dr("gateway").ToString) = "NETBAY" Then
                txt_userid_nb_app.Text = dr("xml_user_id_appli").ToString
                txt_pathsend_nb.Text = dr("sent_path").ToString
                txt_pathrecv_nb.Text = dr("receive_path").ToString
                txt_audilog_nb.Text = dr("auditlog_path").ToString

                txt_pathprogram_nb.Text = dr("send_receive_xml").ToString
                txt_pathErrschema_nb.Text = dr("path_receive_text_file").ToString

                If dr("flag_default").ToString = "1" Then
                    chkCAT.Checked = False
                    chkNB.Checked = True
                    chkTS.Checked = False
                End If

            ElseIf Trim(dr("gateway").ToString) = "TRADESIAM" Then
                txt_userid_ts_app.Text = dr("xml_user_id_appli").ToString
                txt_pathsend_ts.Text = dr("sent_path").ToString
                txt_pathrecv_ts.Text = dr("receive_path").ToString
                txt_audilog_ts.Text = dr("auditlog_path").ToString

                txt_pathprogram_ts.Text = dr("send_receive_xml").ToString
                txt_pathErrschema_ts.Text = dr("path_receive_text_file").ToString

                If dr("flag_default").ToString = "1" Then
                    chkCAT.Checked = False
                    chkNB.Checked = False
                    chkTS.Checked = True
                End If

            End If
        Next
        Conn.CloseConnection(SqlConn)

        ' Any exception in the grid binding is caught and dropped without a message, so a failure
        ' part way leaves the remaining grids without data.
        Try
            SqlConn = Conn.OpenConnection("")
            'Display data into datagidview
            sSQL = "Select seq_no, doc_code, doc_name, mailbox, running, doc_type, active_status " & _
                    "from running_cat_app where active_status = 'Y'"
            ' The adapter is kept in sSQLda because btn_save_Click builds a SqlCommandBuilder from
            ' it. That builder derives its insert, update and delete commands from this SELECT, so
            ' changing the column list changes what gets saved.
            sSQLda = Conn.SelectDataAdapter(sSQL, "tblRunningCAT", SqlConn)

            ' Fill adds tblRunningCAT to the same DataSet that holds backup_gateway_app, so
            ' sSQLrec.GetChanges in btn_save_Click also sees edits made in this grid.
            sSQLda.Fill(sSQLrec, "tblRunningCAT")
            With DG_Detail
                .DataSource = sSQLrec.Tables("tblRunningCAT")
            End With
            Conn.CloseConnection(SqlConn)

            With DG_Detail
                ' Indexes follow the SELECT order: 0 seq_no, 1 doc_code, 2 doc_name, 3 mailbox, 4
                ' running, 5 doc_type, 6 active_status. The hidden columns 0, 5 and 6 are filled
                ' in by btn_save_Click, not by the user.
                .Columns(0).Visible = False
                .Columns(1).Width = 200
                .Columns(2).Width = 200
                .Columns(3).Width = 80
                .Columns(4).Width = 80
                .Columns(5).Visible = False
                .Columns(6).Visible = False
            End With

            SqlConn = Conn.OpenConnection("")
            'Display data into datagidview
            sSQL = "Select seq_no, doc_code, doc_name, mailbox, running, doc_type, active_status " & _
                    "from running_nb_app where active_status = 'Y'"
            ' Same binding for the NETBAY table, kept in its own adapter and DataSet (sSQLda_nb,
            ' sSQLrec_nb), which btn_del_nb_Click edits.
            sSQLda_nb = Conn.SelectDataAdapter(sSQL, "tblRunningNB", SqlConn)

            sSQLda_nb.Fill(sSQLrec_nb, "tblRunningNB")
            With DG_Detail_nb
                .DataSource = sSQLrec_nb.Tables("tblRunningNB")
            End With
            Conn.CloseConnection(SqlConn)

            With DG_Detail_nb
                .Columns(0).Visible = False
                .Columns(1).Width = 200
                .Columns(2).Width = 200
                .Columns(3).Width = 80
                .Columns(4).Width = 80
                .Columns(5).Visible = False
                .Columns(6).Visible = False
            End With

            SqlConn = Conn.OpenConnection("")
            'Display data into datagidview
            sSQL = "Select seq_no, doc_code, doc_name, mailbox, running, doc_type, active_status " & _
                    "from running_ts_app where active_status = 'Y'"
            ' Same binding for the TRADESIAM table in sSQLda_ts and sSQLrec_ts.
            sSQLda_ts = Conn.SelectDataAdapter(sSQL, "tblRunningTS", SqlConn)

            sSQLda_ts.Fill(sSQLrec_ts, "tblRunningTS")
            With DG_Detail_ts
                .DataSource = sSQLrec_ts.Tables("tblRunningTS")
            End With
            Conn.CloseConnection(SqlConn)

            With DG_Detail_ts
                .Columns(0).Visible = False
                .Columns(1).Width = 200
                .Columns(2).Width = 200
                .Columns(3).Width = 80
                .Columns(4).Width = 80
                .Columns(5).Visible = False
                .Columns(6).Visible = False
            End With

        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Event "
    Private Sub Companyconfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FocusOnDropDown(Me)
        ' Loading happens once per form load; later reloads come only from btn_save_Click.
        Set_DataList()
    End Sub

    ''' <summary>
    ''' One handler serves both Button1 and btn_close_nb.
    ''' </summary>
    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click, btn_close_nb.Click
        Me.Close()
    End Sub

    Private Sub btn_del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_del.Click
        ' Delete on the DataRowView only marks the row as deleted in tblRunningCAT; the database
        ' changes when btn_save_Click calls sSQLda.Update. The new-row placeholder is excluded
        ' because it has no committed row to delete.
        If DG_Detail.CurrentRow IsNot Nothing AndAlso Not DG_Detail.CurrentRow.IsNewRow Then
            CType(DG_Detail.CurrentRow.DataBoundItem, DataRowView).Delete()
        End If
    End Sub

    Private Sub btn_del_nb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_del_nb.Click
        ' Marks the row deleted in the NETBAY table held in sSQLrec_nb.
        If DG_Detail_nb.CurrentRow IsNot Nothing AndAlso Not DG_Detail_nb.CurrentRow.IsNewRow Then
            CType(DG_Detail_nb.CurrentRow.DataBoundItem, DataRowView).Delete()
        End If
    End Sub

    Private Sub btn_del_ts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_del_ts.Click
        ' Marks the row deleted in the TRADESIAM table held in sSQLrec_ts.
        If DG_Detail_ts.CurrentRow IsNot Nothing AndAlso Not DG_Detail_ts.CurrentRow.IsNewRow Then
            CType(DG_Detail_ts.CurrentRow.DataBoundItem, DataRowView).Delete()
        End If
    End Sub

    ''' <summary>
    ''' The applicant list belongs to the broker in the broker fields; FrmBrokerApplicant reads it
    ''' from sBroker and sBrokerBn.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        sBroker = txBrokerno.Text : sBrokerBn = txBrokerbranch.Text
        Dim frm As New FrmBrokerApplicant
        ' ShowDialog blocks until the dialog closes. The broker values passed are whatever the
        ' boxes hold now, including unsaved edits.
        frm.ShowDialog()
    End Sub

    ' The two profiles exclude each other, as Set_DataList sets them from brokerFlag.
    Private Sub chkApplicant_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkApplicant.CheckedChanged
        ' Only a check acts; unchecking leaves the other box alone, so the user can end with both
        ' unchecked. btn_save_Click then stores brokerFlag "1", because it tests only
        ' chkApplicant.
        If chkApplicant.Checked Then
            gbBroker.Enabled = False : gbApplicant.Enabled = True
            ' Clearing chkBroker raises chkBroker_CheckedChanged, which does nothing when
            ' unchecked, so the two handlers do not loop.
            chkBroker.Checked = False
        End If
    End Sub

    Private Sub chkBroker_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBroker.CheckedChanged
        If chkBroker.Checked Then
            gbBroker.Enabled = True : gbApplicant.Enabled = False
            chkApplicant.Checked = False
        End If
    End Sub

    Private Sub cbCountry_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCountry.DropDown
        Dim sSQL As String

        ' Each item displays as "code | name", for example "TH | Thailand", with country_code as
        ' the value.
        sSQL = " Select country_code,country_code +' | '+country_name as show from country order by country_code"
        Call Set_Dropdown(sSQL, "tblFac", cbCountry, "show", "country_code")
    End Sub

    Private Sub cbCountry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbCountry.KeyDown
        DDLshowlist(cbCountry, e)
    End Sub

    Private Sub cbCountry_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCountry.Leave
        Dim sSQL As String = ""
        Dim rtn As Boolean
        ' Splitting on "|" gives the code in msplit(0) whether the user typed a bare code or
        ' picked a "code | name" item. Split of an empty text returns one empty element, so the
        ' Length test always passes and the empty case exits at the next check.
        Dim msplit() As String = Split(cbCountry.Text, "|")

        If msplit.Length > 0 Then
            If msplit(0) = "" Then
                Exit Sub
            Else
                ' The code is validated in its trimmed, upper-case form.
                rtn = Validatecountry(Trim(UCase(msplit(0))))
                If rtn Then
                Else
                    ' For an unknown code, the handler shows a warning, clears the box, puts focus
                    ' back on it and returns before any lookup.
                    MessageBox.Show("ไม่พบประเทศนี้ในระบบกรุณาป้อนใหม่", "Warning!!")
                    cbCountry.Text = ""
                    SelectAgain(cbCountry)
                    Exit Sub
                End If
                sSQL = " Select * from country where country_code = '" & SqlQuote(msplit(0)) & "'"
                ' Rebinds cbCountry from the single matching country row, keyed on country_code.
                Call Set_Dropdown2(sSQL, "CountryCode", cbCountry, "country_code")
            End If
        End If
    End Sub

    Private Sub cbCountry_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCountry.LostFocus
        Dim sSQL As String = ""
        ' Runs the same lookup as cbCountry_Leave but without validation. It exits when the text
        ' is empty, as it is after Leave has cleared an invalid code.
        Dim msplit() As String = Split(cbCountry.Text, "|")

        If msplit.Length > 0 Then
            If msplit(0) = "" Then
                Exit Sub
            Else
                sSQL = " Select * from country where country_code = '" & SqlQuote(msplit(0)) & "'"
                Call Set_Dropdown2(sSQL, "CountryCode", cbCountry, "country_code")
            End If
        End If
    End Sub

    Private Sub btn_close_ts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close_ts.Click
        Me.Close()
    End Sub

    Private Sub btn_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save.Click
        Dim iRows As Integer
        Dim taxno As String = ""
        Dim branch As String = ""
        Dim nameE As String = ""
        Dim nameTH As String = ""
        Dim addr As String = ""
        Dim dist As String = ""
        Dim subpro As String = ""
        Dim pro As String = ""
        Dim postcode As String = ""
        Dim country As String = ""

        Dim brotaxno As String = ""
        Dim brobranch As String = ""

        Dim brokername As String = ""
        Dim appflag As String

        Dim sSQL As String
        Dim rtn As Boolean

        ' A blank tax number is saved as "dummy", which Set_DataList shows as blank again.
        If txTaxno.Text = "" Then txTaxno.Text = "dummy"

        ' The CAT applicant user ID is required; without it nothing at all is saved.
        If txt_userid_app.Text = "" Then
            MsgBox("กรุณาบันทึก Applicant USER ID ก่อนทำการบันทึก")
            txt_userid_app.Select()
        Else

            taxno = txTaxno.Text : branch = txBranch.Text : nameE = txNameE.Text : nameTH = txNameT.Text
            addr = txAddress.Text : dist = txDistrict.Text : subpro = txSubProvince.Text : pro = txProvince.Text
            postcode = txPostCode.Text : country = cbCountry.Text

            brotaxno = txBrokerno.Text : brobranch = txBrokerbranch.Text
            brokername = txBrokerName.Text
            appflag = ""

            ' appflag mirrors the brokerFlag test in Set_DataList: "0" for applicant mode, "1"
            ' otherwise.
            If chkApplicant.Checked Then
                appflag = "0"
            Else
                appflag = "1"
            End If

            SqlConn = Conn.OpenConnection("")
            sSQL = "select * from profile_applicant "
            iRows = Conn.SelectData(sSQL, "profile_applicant", SqlConn)
            ' The transaction covers the profile write only; the gateway and grid writes that
            ' follow run outside it.
            Dim tr As SqlTransaction = SqlConn.BeginTransaction()
            If iRows > 0 Then
                ' The profile is replaced rather than updated. All rows are deleted and one row is
                ' inserted in one transaction, which keeps the table to a single row; a refused
                ' insert keeps the old row.
                sSQL = "Delete from profile_applicant "
                rtn = New SqlCommand(sSQL, SqlConn, tr).ExecuteNonQuery() > 0

                sSQL = "Insert INTO profile_applicant(ApplicantTaxno,ApplicantBranch,ApplicantNameEN,ApplicantNameTH,ApplicantAddress,ApplicantDistrict"
                sSQL &= ",ApplicantSubprovince,ApplicantProvince,ApplicantPostcode,ApplicantCountry,BrokerTaxno,BrokerBranch,BrokerName,tship_xml_file,tgds_xml_file,brokerFlag,cancel_xml_file)"
                sSQL &= "Values('" & SqlQuote(taxno) & "','" & SqlQuote(branch) & "','" & SqlQuote(nameE) & "','" & SqlQuote(nameTH) & "','" & SqlQuote(addr) & "','" & SqlQuote(dist) & "'"
                ' appflag is inserted without SqlQuote because it can only be "0" or "1".
                sSQL &= ",'" & SqlQuote(subpro) & "','" & SqlQuote(pro) & "','" & SqlQuote(postcode) & "','" & SqlQuote(country) & "','" & SqlQuote(brotaxno) & "','" & SqlQuote(brobranch) & "','" & SqlQuote(brokername) & "','" & SqlQuote(txTSHIP.Text) & "','" & SqlQuote(txTGDS.Text) & "','" & appflag & "','" & SqlQuote(txCancel.Text) & "')"
            Else
                sSQL = "Insert INTO profile_applicant(ApplicantTaxno,ApplicantBranch,ApplicantNameEN,ApplicantNameTH,ApplicantAddress,ApplicantDistrict"
                sSQL &= ",ApplicantSubprovince,ApplicantProvince,ApplicantPostcode,ApplicantCountry,BrokerTaxno,BrokerBranch,BrokerName,tship_xml_file,tgds_xml_file,brokerFlag,cancel_xml_file)"
                sSQL &= "Values('" & SqlQuote(taxno) & "','" & SqlQuote(branch) & "','" & SqlQuote(nameE) & "','" & SqlQuote(nameTH) & "','" & SqlQuote(addr) & "','" & SqlQuote(dist) & "'"
                sSQL &= ",'" & SqlQuote(subpro) & "','" & SqlQuote(pro) & "','" & SqlQuote(postcode) & "','" & SqlQuote(country) & "','" & SqlQuote(brotaxno) & "','" & SqlQuote(brobranch) & "','" & SqlQuote(brokername) & "','" & SqlQuote(txTSHIP.Text) & "','" & SqlQuote(txTGDS.Text) & "','" & appflag & "','" & SqlQuote(txCancel.Text) & "')"
            End If

            Try
                ' A SqlException ends the whole save here, so the gateway row and grid edits are
                ' not written either.
                rtn = New SqlCommand(sSQL, SqlConn, tr).ExecuteNonQuery() > 0
                tr.Commit()
            Catch ex As SqlException
                tr.Rollback()
                Conn.CloseConnection(SqlConn)
                MsgBox(ex.Message)
                Exit Sub
            End Try
            Conn.CloseConnection(SqlConn)

            '-----------------------------------------------------------------
            'Update backup_gateway_app

            Dim usernameCAT As String = "" : Dim usernameNB As String = "" : Dim pathNBsend As String = ""
            Dim pathNBrecv As String = "" : Dim pathNBaud As String = "" : Dim pathNBprogram As String = ""
            Dim pathNBErrSch As String = "" : Dim comp_taxno As String = "" : Dim sqlApp As String

            ' These variables hold the values from the CAT tab, whatever their names suggest.
            usernameCAT = txt_userid_app.Text
            pathNBsend = txt_pathsend.Text
            pathNBrecv = txt_pathrecv.Text
            pathNBaud = txt_audilog.Text
            pathNBprogram = txt_pathprogram.Text
            pathNBErrSch = txt_pathErrschema.Text

            sSQL = "select * from backup_gateway_app Where gateway = 'CAT'"
            iRows = Conn.SelectData(sSQL, "backup_gateway", SqlConn)
            ' An existing CAT row is updated in place; otherwise a new CAT row is inserted.
            If iRows > 0 Then
                sSQL = "Update backup_gateway_app set sent_path = '" & SqlQuote(pathNBsend) & "' " & _
                    ",receive_path = '" & SqlQuote(pathNBrecv) & "' ,auditlog_path = '" & SqlQuote(pathNBaud) & "' " & _
                    ",send_receive_xml = '" & SqlQuote(pathNBprogram) & "' ,path_receive_text_file = '" & SqlQuote(pathNBErrSch) & "'" & _
                    ",xml_user_id_appli = '" & SqlQuote(usernameCAT) & "'"
                sSQL &= " Where gateway = 'CAT'"
            Else
                sSQL = "select * from backup_gateway_app "
                iRows = Conn.SelectData(sSQL, "backup_gateway_app", SqlConn)
                ' A new row's Seq is the current row count plus one. With two existing rows, for
                ' example, the CAT row gets Seq 3. Company_tax_id takes taxno, which is "dummy"
                ' when the tax number was blank.
                iRows = iRows + 1

                sSQL = "Insert INTO backup_gateway_app(Seq,sent_path,receive_path,auditlog_path,send_receive_xml" & _
                    ",path_receive_text_file,gateway,Company_tax_id,xml_user_id_appli)" & _
                    "Values(" & iRows & ",'" & SqlQuote(pathNBsend) & "','" & SqlQuote(pathNBrecv) & "','" & SqlQuote(pathNBaud) & "','" & SqlQuote(pathNBprogram) & "'" & _
                    ",'" & SqlQuote(pathNBErrSch) & "','CAT','" & SqlQuote(taxno) & "','" & SqlQuote(usernameCAT) & "')"
            End If

            SqlConn = Conn.OpenConnection("")
            ' The gateway statement runs on a newly opened connection.
            rtn = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)

            If chkCAT.Checked = True Then
                ' With CAT as the default gateway, its paths are written to every row of
                ' xml_doc_path_app, since the UPDATE has no WHERE clause. The CAT value for
                ' send_receive_xml goes to that table's send_received_xml column.
                sqlApp = "Update xml_doc_path_app Set  sent_path = '" & SqlQuote(pathNBsend) & "', receive_path = '" & SqlQuote(pathNBrecv) & "', " & _
                    "send_received_xml = '" & SqlQuote(pathNBprogram) & "', path_receive_text_file = '" & SqlQuote(pathNBErrSch) & "', auditlog_path = '" & SqlQuote(pathNBaud) & "'"
                Conn.Update_Insert_Delete_Data(sqlApp, SqlConn)
            End If

            ' The builder attaches generated commands to sSQLda, so the Update call below can
            ' write new, edited and deleted grid rows.
            Dim cb As New SqlCommandBuilder(sSQLda)
            ' GetChanges returns Nothing when no table in sSQLrec has pending changes, and then
            ' the grid fix-ups and Update are skipped.
            changes = sSQLrec.GetChanges()
            If Not changes Is Nothing Then
                For i As Integer = 0 To DG_Detail.RowCount - 1
                    ' Rows with an empty doc_code are skipped, and so is the grid's new-row
                    ' placeholder. Every other row gets defaults before the write.
                    If IsDBNull(DG_Detail.Rows(i).Cells(1).Value) OrElse DG_Detail.Rows(i).Cells(1).Value = Nothing Then
                    Else
                        ' seq_no defaults to "1" when the user left it empty.
                        If IsDBNull(DG_Detail.Rows(i).Cells(0).Value) Then DG_Detail.Rows(i).Cells(0).Value = "1"
                        ' doc_type is filled only when it is empty, and only for known codes:
                        ' TSHIP gives TSH, TGDS gives TCN and CANCEL gives CCL. Any other code
                        ' leaves it NULL.
                        If IsDBNull(DG_Detail.Rows(i).Cells(5).Value) Then
                            If Trim(DG_Detail.Rows(i).Cells(1).Value) = "TSHIP" Then
                                DG_Detail.Rows(i).Cells(5).Value = "TSH"
                            ElseIf Trim(DG_Detail.Rows(i).Cells(1).Value) = "TGDS" Then
                                DG_Detail.Rows(i).Cells(5).Value = "TCN"
                            ElseIf Trim(DG_Detail.Rows(i).Cells(1).Value) = "CANCEL" Then
                                DG_Detail.Rows(i).Cells(5).Value = "CCL"
                            End If
                        End If

                        ' active_status is forced to "Y" so the saved row still matches the
                        ' loader's active_status = 'Y' filter.
                        DG_Detail.Rows(i).Cells(6).Value = "Y"

                    End If
                Next
                ' This writes the rows marked deleted by btn_del_Click as well as the inserts and
                ' edits.
                sSQLda.Update(sSQLrec.Tables("tblRunningCAT"))

                Dim sqlnb As String = ""
                Dim sqlts As String = ""

                For i As Integer = 0 To DG_Detail.RowCount - 1

                Next
            End If

            MsgBox("Update Success")

            ' The DataSets are cleared before reloading because Set_DataList fills into these same
            ' objects, and without clearing, Fill would add the grid rows a second time.
            sSQLrec.Clear()

            sSQLrec.Clear()
            sSQLrec_ts.Clear()
            sSQLrec_nb.Clear()

            Set_DataList()

            If chkCAT.Checked = True Then
                ' Runs btCAT_Click with this click's sender and arguments whenever CAT is the
                ' default gateway.
                btCAT_Click(sender, e)
            End If

        End If
    End Sub

#End Region

End Class
