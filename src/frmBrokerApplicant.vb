' Maintains the tblBroker_Applicant rows of one broker, identified by the tax number and branch in
' sBroker and sBrokerBn. Set_GridList fills the list view. A click or a selection change in the
' list passes the applicant tax number to Set_DataList, which loads the edit fields. btSave_Click
' writes those fields back as an update or an insert, depending on txTaxno_old. Each database step
' opens SqlConn through Conn, runs SQL built by concatenation with SqlStr quoting, and closes the
' connection again.
Imports System.Data.SqlClient

Public Class FrmBrokerApplicant
    Private Conn As New ZenneLin.Cls_connection(StrConn)
    ''' <summary>
    ''' Every query method stores its result here, so each call replaces the previous DataSet. The
    ''' dt and dr fields below are shared in the same way as scratch for row loops.
    ''' </summary>
    Private sSQLrec As DataSet = New DataSet
    Private sSQLrec_nb As DataSet = New DataSet
    Private sSQLrec_ts As DataSet = New DataSet
    Private cSQLrec As DataSet = New DataSet
    Private sSQLda As SqlDataAdapter = New SqlDataAdapter
    Private sSQLda_nb As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter
    Private sSQLda_ts As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter
    Private changes As DataSet
    Private dt As DataTable
    Private dr As DataRow
    ''' <summary>
    ''' Holds the column texts for one list item: a blank first column, then applicant tax number,
    ''' branch, Thai name and English name. The list handlers read the tax number back from
    ''' SubItems(1).
    ''' </summary>
    Dim AnyData() As String
    Private wItem As ListViewItem

    ''' <summary>
    ''' Doubles each single quote so a value can sit inside a '...' SQL literal. For example, O'Neil
    ''' becomes O''Neil, which the server reads back as O'Neil.
    ''' </summary>
    Private Function SqlStr(ByVal s As String) As String
        Return Replace(s, "'", "''")
    End Function

    ''' <summary>
    ''' Returns True when CN is empty or matches a country_code row. Any exception, including a
    ''' failed connection, yields False after the connection is closed.
    ''' </summary>
    Private Function Validatecountry(ByVal CN As String) As Boolean

        Dim Sql As String
        Dim i As Integer

        Try

            SqlConn = Conn.OpenConnection("")
            If CN = "" Then
                Validatecountry = True
            Else
                Sql = "Select * From country Where country_code = '" & SqlStr(CN) & "'"
                i = Conn.SelectData(Sql, "cnt", SqlConn)

                ' The value returned by SelectData is treated as a row count, so any positive
                ' result means the code exists.
                If i > 0 Then
                    Validatecountry = True
                Else
                    Validatecountry = False
                End If
            End If

            Conn.CloseConnection(SqlConn)

        Catch ex As Exception
            Validatecountry = False
            Conn.CloseConnection(SqlConn)
        End Try

    End Function

    ''' <summary>
    ''' Keys whose code is below Keys.Space (32), such as Tab, Enter or Escape, call DropList with
    ''' False. Any other key calls it with True, but only while the list is closed, so typing does
    ''' not reopen a list that is already open.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As KeyEventArgs)
        With cbo
            If e.KeyCode < Keys.Space Then ' Whether the key pressed is a command key.
                DropList(cbo, False)
            ElseIf Not .DroppedDown Then
                DropList(cbo, True)
            End If
        End With
    End Function
    ''' <summary>
    ''' Runs str_sql followed directly by strWhere, so strWhere must bring its own leading space and
    ''' WHERE. Returns the Show column of the first row, or an empty string when nothing matches.
    ''' </summary>
    Private Function SetCursorDDL(ByVal str_sql As String, ByVal table_name As String, ByVal strWhere As String)
        Dim sVal As String = ""
        Dim Sql As String = str_sql & strWhere

        SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(Sql, table_name, SqlConn)
        dt = sSQLrec.Tables(table_name)
        If dt.Rows.Count > 0 Then
            sVal = dt.Rows(0).Item("Show").ToString()
        End If

        Conn.CloseConnection(SqlConn)
        Return (sVal)
    End Function
    ''' <summary>
    ''' Binds the whole query result to the combo box, showing display_name and returning value_name
    ''' as SelectedValue. A failure closes the connection and reports the error in a message box.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, _
                 ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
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
            MsgBox("Load Country List Failed : " + ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Writes the display_name column of each row into the combo's Text in turn. With several rows
    ''' the last one stays, and with no rows the text is left unchanged. Errors are swallowed after
    ''' closing the connection.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, _
                ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            Dim tbl As New DataTable
            Dim dr As DataRow

            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            tbl = sSQLrec.Tables(table_name)

            For Each dr In tbl.Rows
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
    ''' Works like Set_Dropdown2 but also copies value_name into txt_name on each row, so both
    ''' controls end up holding the last row's values.
    ''' </summary>
    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, _
           ByVal cb_name As ComboBox, ByVal display_name As String, ByVal txt_name As TextBox, ByVal value_name As String)
        Try
            Dim tbl As New DataTable
            Dim dr As DataRow

            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            tbl = sSQLrec.Tables(table_name)

            For Each dr In tbl.Rows
                cb_name.Text = dr(display_name).ToString
                txt_name.Text = dr(value_name).ToString
            Next

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds the list from scratch for the current broker and branch. It is called after every
    ''' save and delete so the list matches the table.
    ''' </summary>
    Private Sub Set_GridList()
        SqlConn = Conn.OpenConnection("")
        Dim str As String

        str = " Select * from tblBroker_Applicant where BrokerTaxno = '" & SqlStr(sBroker) & "' and BrokerBranch = '" & SqlStr(sBrokerBn) & "'"

        sSQLrec = Conn.SelectDataset(str, "tblBroker", SqlConn)
        dt = sSQLrec.Tables("tblBroker")
        lsBroker.Items.Clear()
        For Each dr In dt.Rows
            AnyData = New String() {"", dr("ApplicantTaxno").ToString, dr("ApplicantBranch").ToString, dr("ApplicantNameTH").ToString, dr("ApplicantNameEN").ToString}
            wItem = New ListViewItem(AnyData)
            lsBroker.Items.Add(wItem)
        Next
        Conn.CloseConnection(SqlConn)
    End Sub
    Private Sub Set_DataList(ByVal taxno As String)
        SqlConn = Conn.OpenConnection("")
        Dim str As String

        str = " Select * from tblBroker_Applicant where BrokerTaxno = '" & SqlStr(sBroker) & "' and BrokerBranch = '" & SqlStr(sBrokerBn) & "' and ApplicantTaxno = '" & SqlStr(taxno) & "'"

        sSQLrec = Conn.SelectDataset(str, "tblBroker_Applicant", SqlConn)
        dt = sSQLrec.Tables("tblBroker_Applicant")
        ' The lookup is limited to the current broker and branch. If several rows match, the
        ' controls end up holding the last one.
        For Each dr In dt.Rows
            txTaxno.Text = dr("ApplicantTaxno").ToString
            txTaxno_old.Text = dr("ApplicantTaxno").ToString
            txBranch.Text = dr("ApplicantBranch").ToString
            txNameE.Text = dr("ApplicantNameEN").ToString
            txNameT.Text = dr("ApplicantNameTH").ToString
            txAddress.Text = dr("ApplicantAddress").ToString
            txDistrict.Text = dr("ApplicantDistrict").ToString
            txSubProvince.Text = dr("ApplicantSubprovince").ToString
            txProvince.Text = dr("ApplicantProvince").ToString
            txPostCode.Text = dr("ApplicantPostcode").ToString
            ' Setting Text rather than SelectedValue puts the stored country value straight into
            ' the box without loading the country list.
            cbCountry.Text = dr("ApplicantCountry").ToString
        Next
        Conn.CloseConnection(SqlConn)
    End Sub
    Private Sub btSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSave.Click

        Dim sSql As String

        Dim txTaxno_V As String = ""
        Dim txBranch_V As String = ""
        Dim txNameE_V As String = ""
        Dim txNameT_V As String = ""
        Dim txAddress_V As String = ""
        Dim txDistrict_V As String = ""
        Dim txProvince_V As String = ""
        Dim txSubProvince_V As String = ""
        Dim txPostCode_V As String = ""
        Dim cbCountry_V As String = ""

        ' Required fields are checked in this order, and only the first empty one is reported and
        ' focused. District, sub-province, province and post code may stay empty.
        If txTaxno.Text = "" Then
            MsgBox("กรุณาบันทึก Appicant Tax No ก่อนทำการบันทึก")
            txTaxno.Select()
        ElseIf txBranch.Text = "" Then
            MsgBox("กรุณาบันทึก Appicant Branch ก่อนทำการบันทึก")
            txBranch.Select()
        ElseIf txNameE.Text = "" Then
            MsgBox("กรุณาบันทึก English Name ก่อนทำการบันทึก")
            txNameE.Select()
        ElseIf txNameT.Text = "" Then
            MsgBox("กรุณาบันทึก Thai name ก่อนทำการบันทึก")
            txNameT.Select()
        ElseIf txAddress.Text = "" Then
            MsgBox("กรุณาบันทึก Address ก่อนทำการบันทึก")
            txAddress.Select()
        ElseIf cbCountry.Text = "" Then
            MsgBox("กรุณาบันทึก Country ก่อนทำการบันทึก")
            cbCountry.Select()
        Else
            ' Each field value is quoted with SqlStr once here. The broker values and txTaxno_old
            ' are quoted where they are used in the SQL.
            txTaxno_V = SqlStr(txTaxno.Text)
            txBranch_V = SqlStr(txBranch.Text)
            txNameE_V = SqlStr(txNameE.Text)
            txNameT_V = SqlStr(txNameT.Text)
            txAddress_V = SqlStr(txAddress.Text)
            txDistrict_V = SqlStr(txDistrict.Text)
            txSubProvince_V = SqlStr(txSubProvince.Text)
            txProvince_V = SqlStr(txProvince.Text)
            txPostCode_V = SqlStr(txPostCode.Text)
            cbCountry_V = SqlStr(cbCountry.Text)

            SqlConn = Conn.OpenConnection("")
            Dim gchk As Boolean
            ' A non-empty txTaxno_old means a row was loaded from the list or already saved, so
            ' this is an edit. setEmpty clears it, which makes the next save an insert.
            If txTaxno_old.Text <> "" Then
                ' An edit is saved as one update of the row last loaded.
                ' This lets the applicant tax number itself be changed. The row is keyed by broker
                ' tax number, broker branch and the old applicant tax number.
                sSql = "Update tblBroker_Applicant Set ApplicantTaxno = '" & txTaxno_V & "',ApplicantBranch = '" & txBranch_V & "',ApplicantNameEN = '" & txNameE_V & "',ApplicantNameTH = '" & txNameT_V & "'"
                sSql += ",ApplicantAddress = '" & txAddress_V & "',ApplicantDistrict = '" & txDistrict_V & "',ApplicantSubprovince = '" & txSubProvince_V & "',ApplicantProvince = '" & txProvince_V & "',ApplicantPostcode = '" & txPostCode_V & "',ApplicantCountry = '" & cbCountry_V & "'"
                sSql += " Where BrokerTaxno = '" & SqlStr(sBroker) & "' and BrokerBranch = '" & SqlStr(sBrokerBn) & "' and ApplicantTaxno = '" & SqlStr(txTaxno_old.Text) & "' "

            Else
                sSql = "Insert INTO tblBroker_Applicant(BrokerTaxno,BrokerBranch,ApplicantTaxno,ApplicantBranch,ApplicantNameEN,ApplicantNameTH"
                sSql += ",ApplicantAddress,ApplicantDistrict,ApplicantSubprovince,ApplicantProvince,ApplicantPostcode,ApplicantCountry)"
                sSql += "Values('" & SqlStr(sBroker) & "','" & SqlStr(sBrokerBn) & "','" & txTaxno_V & "','" & txBranch_V & "','" & txNameE_V & "','" & txNameT_V & "'"
                sSql += ",'" & txAddress_V & "','" & txDistrict_V & "','" & txSubProvince_V & "','" & txProvince_V & "','" & txPostCode_V & "','" & cbCountry_V & "')"
            End If

            ' The success or failure message reflects the result of this call.
            gchk = Conn.Update_Insert_Delete_Data(sSql, SqlConn)
            If gchk = True Then
                ' After an insert, this puts the form into edit mode for the saved row. After an
                ' update, it moves the key to the new tax number, so a second save finds the row
                ' under that number.
                txTaxno_old.Text = txTaxno.Text
                MessageBox.Show("Update Data Successful", "Broker Applicant List")
            Else
                MessageBox.Show("Update Data Failed", "Broker Applicant List")
            End If

            Conn.CloseConnection(SqlConn)
            ' The list is refreshed whether the write succeeded or failed.
            Set_GridList()

        End If
    End Sub
    ''' <summary>
    ''' Clearing txTaxno_old as well as the visible fields is what makes the next save an insert.
    ''' </summary>
    Private Sub setEmpty()
        txTaxno.Text = ""
        txTaxno_old.Text = ""
        txBranch.Text = ""
        txNameE.Text = ""
        txNameT.Text = ""
        txAddress.Text = ""
        txDistrict.Text = ""
        txSubProvince.Text = ""
        txProvince.Text = ""
        txPostCode.Text = ""
        cbCountry.Text = ""
    End Sub
    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        setEmpty()
    End Sub

    Private Sub lsBroker_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsBroker.Click
        Dim sTaxno As String = ""
        If lsBroker.SelectedItems.Count = 0 Then Exit Sub
        ' SubItems(1) is the second column, the applicant tax number. Nothing happens when no item
        ' is selected.
        sTaxno = lsBroker.SelectedItems(0).SubItems(1).Text()
        Set_DataList(sTaxno)
    End Sub

    Private Sub lsBroker_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lsBroker.ItemSelectionChanged
        Dim sTaxno As String = ""
        ' This handler runs for both selection and deselection without checking e.IsSelected, so
        ' the fields show whichever item the latest event names. Together with the Click handler,
        ' Set_DataList can run several times for one click.
        sTaxno = lsBroker.Items(e.ItemIndex).SubItems(1).Text
        Set_DataList(sTaxno)
    End Sub

    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub

    Private Sub btDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDel.Click
        Dim Sql As String
        ' The guard checks txTaxno, but the delete below matches the row by txTaxno_old, the
        ' number the row was last loaded or saved with.
        If txTaxno.Text = "" Then
            MsgBox("กรุณาเลือก Applicant ที่ต้องการลบก่อน")
            Exit Sub
        Else
            If MessageBox.Show("ต้องการลบ Applicant Tax No : " + txTaxno.Text + " ใช่หรือไม่ ? [Yes/No]", "warning!!!!", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                SqlConn = Conn.OpenConnection(StrConn)
                Try
                    Sql = "Delete from tblBroker_Applicant Where BrokerTaxno = '" & SqlStr(sBroker) & "' and BrokerBranch = '" & SqlStr(sBrokerBn) & "' and ApplicantTaxno = '" & SqlStr(txTaxno_old.Text) & "' "
                    If Conn.Update_Insert_Delete_Data(Sql, SqlConn) = True Then
                        MsgBox("Delete Completed")
                    Else
                        MsgBox("Delete Failed")
                    End If

                Catch ex As Exception
                    MsgBox("Delete Failed : " + ex.ToString)
                End Try
                ' After either outcome the connection is closed, the list is rebuilt and the
                ' fields are cleared, which leaves the form in insert mode.
                Conn.CloseConnection(SqlConn)
                Set_GridList()
                setEmpty()
            Else
                Exit Sub
            End If
        End If
    End Sub

    Private Sub FrmBrokerApplicant_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' After FocusOnDropDown, the list is loaded and the fields are cleared, so the first save
        ' on a fresh form is an insert.
        FocusOnDropDown(Me)
        Set_GridList()
        setEmpty()
    End Sub

    Private Sub cbCountry_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCountry.DropDown
        ' The list is reloaded on every drop-down. Each entry shows "code | name", while
        ' SelectedValue carries country_code.
        Dim strSql As String = " Select country_code,country_code +' | '+country_name as show from country order by country_code"
        Set_Dropdown(strSql, "tblFac", cbCountry, "show", "country_code")
    End Sub

    Private Sub cbCountry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbCountry.KeyDown
        DDLshowlist(cbCountry, e)
    End Sub

    Private Sub cbCountry_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCountry.Leave
        Dim strSql As String = ""
        ' Text such as "AB | Name" splits on the bar into "AB " and " Name", and only the first
        ' part is used. Empty text gives a single empty element, which exits below without any
        ' check.
        Dim str() As String = Split(cbCountry.Text, "|")
        Dim strmax As Integer = UBound(str)
        Dim Valid As Boolean
        If str.Length > 0 Then
            If str(0) = "" Then
                Exit Sub
            Else
                ' The code is trimmed and upper-cased before validation, so "ab " is checked as
                ' "AB".
                Valid = Validatecountry(Trim(UCase(str(0))))
                If Valid = True Then
                Else
                    ' An unknown code clears the box and passes it to SelectAgain, and the lookup
                    ' below is skipped.
                    MessageBox.Show("ไม่พบประเทศนี้ในระบบกรุณาป้อนใหม่", "Warning!!")
                    cbCountry.Text = ""
                    SelectAgain(cbCountry)
                    Exit Sub
                End If

                ' Here the untrimmed first part is used, and SQL Server ignores trailing spaces in
                ' = comparisons, so "AB " still matches. When a row is found, Set_Dropdown2
                ' replaces the text with the bare country_code, so "AB | Name" becomes "AB".
                strSql = " Select * from country where country_code = '" & SqlStr(str(0)) & "'"
                Set_Dropdown2(strSql, "CountryCode", cbCountry, "country_code")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Repeats the lookup from the Leave handler, but without validation. Text that already matches
    ''' a code is replaced by the stored country_code, and text that matches nothing is left as
    ''' typed.
    ''' </summary>
    Private Sub cbCountry_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCountry.LostFocus

        Dim strSql As String = ""
        Dim str() As String = Split(cbCountry.Text, "|")
        Dim strmax As Integer = UBound(str)
        If str.Length > 0 Then
            If str(0) = "" Then
                Exit Sub
            Else
                strSql = " Select * from country where country_code = '" & SqlStr(str(0)) & "'"
                Set_Dropdown2(strSql, "CountryCode", cbCountry, "country_code")
            End If
        End If

    End Sub

End Class
