''' <summary>
''' Windows form for maintaining customer records: it lists rows of the customer table in a
''' ListView, loads a clicked row into the edit controls, and inserts, updates or deletes rows by
''' building SQL text that Cls_connection runs. The query held in StrSql decides what the list
''' shows; Load, the search button and a successful save each rewrite it before calling
''' Set_DataGrid, which also copies the returned rows into the edit boxes. The fAdd field records
''' whether the next save follows the Add button, which brings duplicate-name and replace prompts,
''' or an edit, which writes without asking. When the shared flag sEntryToCus says another screen
''' opened the form, Select and Cancel are shown; Select saves, copies the fields into one of four
''' shared arrays chosen by sFlagshp, sFlagcon, sFlagnot or sFlagapp, and closes, while Cancel and
''' Close reset those flags.
''' </summary>
Public Class Master_Customer

    ''' <summary>
    ''' Built once when the form is constructed from the shared connection string; every database
    ''' step below opens and closes its own connection through this object and the shared SqlConn.
    ''' </summary>
    Dim Conn As New Cls_connection(modGParam.StrConn)
    ''' <summary>
    ''' Replaced by each Set_Dropdown and Set_DataGrid call with the DataSet returned by
    ''' SelectDataset, so a combo bound earlier keeps pointing at the table it was given.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    Dim sSQLda As New SqlClient.SqlDataAdapter
    Dim changes As DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    ''' <summary>
    ''' The current list query; Load, btn_list and btn_save overwrite it, and Set_DataGrid and
    ''' btn_del reuse whatever it holds, so a delete reloads under the last filter.
    ''' </summary>
    Dim StrSql As String
    Dim AnyData() As String
    Dim wItem As ListViewItem
    Dim flag As String
    ''' <summary>
    ''' Holds the result of the last write; btn_select resets it to False before saving and reads it
    ''' afterwards to decide whether to go on.
    ''' </summary>
    Dim flagupdate As Boolean = False
    Dim str_country As String
    ''' <summary>
    ''' True only between a click on Add and the next save, delete, search or list click; it chooses
    ''' the prompting branch in btn_save_Click.
    ''' </summary>
    Dim fAdd As Boolean = True

#Region "CONTROL"
    '##########################################################
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
        ' Runs str_sql and binds the named table to the combo with the given display and value
        ' columns. If the query fails, the connection is closed without a message and the combo's
        ' earlier binding is left in place.
        Try

            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            With cb_name

                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name

            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    ''' <summary>
    ''' Clear removes columns as well as items, so the header is rebuilt from scratch. Column 0 is
    ''' blank and zero-width so the code lands in subitem 1; the order here must match the AnyData
    ''' array in Set_DataGrid and the subitem indexes read in lst_Customer_Click (1 code, 2 type, 3
    ''' name, 4 tax no, 5 branch, 6 to 10 address parts, 11 country).
    ''' </summary>
    Private Sub HeadAllTab()
        lst_Customer.Clear()
        With lst_Customer
            .Columns.Add("", 0, HorizontalAlignment.Center)
            .Columns.Add("Code", 100, HorizontalAlignment.Center)
            .Columns.Add("Type", 100, HorizontalAlignment.Center)
            .Columns.Add("Name", 200, HorizontalAlignment.Center)
            .Columns.Add("Tax No", 150, HorizontalAlignment.Center)
            .Columns.Add("Branch", 70, HorizontalAlignment.Center)
            .Columns.Add("Address", 150, HorizontalAlignment.Center)
            .Columns.Add("District", 150, HorizontalAlignment.Center)
            .Columns.Add("Sub Province", 150, HorizontalAlignment.Center)
            .Columns.Add("Province", 150, HorizontalAlignment.Center)
            .Columns.Add("Post Code", 70, HorizontalAlignment.Center)
            .Columns.Add("Country", 60, HorizontalAlignment.Center)
            .View = View.Details
            .GridLines = True
        End With

    End Sub
    ''' <summary>
    ''' Fills the list from StrSql, then runs the same query again and copies the rows into the edit
    ''' controls. Each row overwrites the previous one, so with several rows the boxes end up
    ''' showing the last; with none they keep their old values.
    ''' </summary>
    Private Sub Set_DataGrid()
        Try

            SqlConn = Conn.OpenConnection("")

            sSQLrec = Conn.SelectDataset(StrSql, "tblCustomer", SqlConn)
            dt = sSQLrec.Tables("tblCustomer")
            lst_Customer.Items.Clear()

            For Each dr In dt.Rows

                ' The leading empty string fills the hidden column 0, shifting every field one
                ' subitem to the right.
                AnyData = New String() {"", dr("cust_code").ToString, dr("cust_type").ToString, dr("cust_name").ToString, dr("company_tax_no").ToString, dr("company_branch").ToString, dr("cust_address").ToString, dr("district").ToString, dr("sub_province").ToString, dr("province").ToString, dr("post_code").ToString, dr("cust_country").ToString}
                wItem = New ListViewItem(AnyData)

                lst_Customer.Items.Add(wItem)

            Next

            Dim drWhere As DataRow
            Dim ds As New DataSet
            Dim dtWhere As New DataTable
            Dim str As String
            ds = Conn.SelectDataset(StrSql, "tblcuswhere", SqlConn)
            dtWhere = ds.Tables("tblcuswhere")

            For Each drWhere In dtWhere.Rows
                ' The country query text built here is not sent; only the row values below are
                ' used.
                str = "select * from tblCountry where CountryCode = '" & drWhere("cust_country").ToString & "'"

                txt_code.Text = drWhere("cust_code").ToString
                cb_type.Text = drWhere("cust_type").ToString
                txt_name.Text = drWhere("cust_name").ToString
                txt_address.Text = drWhere("cust_address").ToString
                txt_district.Text = drWhere("district").ToString
                txt_subprovince.Text = drWhere("sub_province").ToString
                txt_province.Text = drWhere("province").ToString
                txt_postcode.Text = drWhere("post_code").ToString
                txt_taxno.Text = drWhere("company_tax_no").ToString
                txt_branch.Text = drWhere("company_branch").ToString
                cb_country.Text = drWhere("cust_country").ToString
            Next
            ' Errors anywhere in the loading close the connection and are shown to the user,
            ' unlike Set_Dropdown, which stays silent.
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region
#Region "FROM"
    '##########################################################
    Private Sub Master_Customer_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Clears the shared selection flags only when another screen opened this form, so a later
        ' plain open does not act as a lookup.
        If sEntryToCus = True Then

            sEntryToCus = False
            sFlagshp = False
            sFlagcon = False
            sFlagnot = False
            sFlagapp = False
            sCusCode = ""
        Else

        End If


    End Sub
    Private Sub Master_Customer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' In lookup mode only the row for the customer code passed in sCusCode is listed and the
        ' Select and Cancel buttons are shown; otherwise every customer is listed.
        FocusOnDropDown(Me)
        If sEntryToCus = True Then
            btn_select.Visible = True
            btn_cancel.Visible = True
            StrSql = " Select * from customer where cust_code = '" & Replace(sCusCode, "'", "''") & "'"
        Else
            btn_select.Visible = False
            btn_cancel.Visible = False
            StrSql = " Select * from customer"
        End If
        ' The fields are cleared before Set_DataGrid so a lookup shows only the fetched row; fAdd
        ' is then set False, so a save made right after opening goes down the edit branch with no
        ' prompts.
        emtryField()
        HeadAllTab()
        Set_DataGrid()
        fAdd = False
    End Sub
#End Region
#Region "COMBOBOX"
    '##########################################################
    Private Sub cb_country_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb_country.DropDown
        Dim sSQL As String
        ' Each item shows "code | name" while its value is the bare code; the Leave and LostFocus
        ' handlers below cut the text back to the code part.
        sSQL = " Select country_code+' | '+country_name as Show,country_code from country"
        Set_Dropdown(sSQL, "tblCountry", cb_country, "Show", "country_code")

    End Sub
#End Region
#Region "CLICK BUTTON"
    '##########################################################
    Private Sub btn_add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_add.Click
        ' Marks the coming save as a new entry so btn_save_Click checks for duplicate names and
        ' asks before replacing an existing code.
        fAdd = True
        emtryField()
    End Sub
    ''' <summary>
    ''' Re-enables the code box, which lst_Customer_Click and a save disable, so a new code can be
    ''' typed.
    ''' </summary>
    Private Sub emtryField()
        txt_code.Enabled = True
        txt_code.Text = ""
        cb_type.Text = ""
        txt_name.Text = ""
        txt_address.Text = ""
        txt_district.Text = ""
        txt_subprovince.Text = ""
        txt_province.Text = ""
        txt_postcode.Text = ""
        cb_country.Text = ""
        txt_branch.Text = ""
        txt_taxno.Text = ""
    End Sub
    Private Sub btn_del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_del.Click
        Dim str As String
        ' Built from the code box before the prompt, so the row deleted is the one whose code is
        ' in the box at that moment, not necessarily the selected list item.
        str = "delete from customer where cust_code = '" & Replace(txt_code.Text, "'", "''") & "'"

        Try
            ' The connection is opened before asking, and both answers close it; the reload
            ' happens only after a Yes.
            SqlConn = Conn.OpenConnection("")
            If MessageBox.Show("Do you want delete Customer Code = " & txt_code.Text & " ? ", "Warning !!! ", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then


                flagupdate = Conn.Update_Insert_Delete_Data(str, SqlConn)
                If flagupdate = True Then
                    MsgBox("Delete Success")
                Else
                    MsgBox("Delete Unsuccess")
                End If
                Conn.CloseConnection(SqlConn)

                ' Reloads with the current StrSql; after a save that is the single saved code, so
                ' the list comes back empty once that row is gone.
                Set_DataGrid()
            Else
                Conn.CloseConnection(SqlConn)
            End If

        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
        fAdd = False
    End Sub

    ''' <summary>
    ''' A blank code or name stops the save before any database work. With fAdd True: a new code is
    ''' checked for rows with the same name and asks before inserting if one exists, while an
    ''' existing code asks before replacing. With fAdd False the insert or update runs without
    ''' asking. Any exception is reported as a field-length failure.
    ''' </summary>
    Private Sub btn_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save.Click


        Dim str As String
        Dim type As String
        Dim str_code As String = "select * from customer where cust_code = '" & Replace(txt_code.Text, "'", "''") & "'"
        Dim chktable As Integer
        If txt_code.Text = "" Or txt_code.Text = Nothing Then
            MsgBox("ยังไม่ได้ป้อนค่า Customer Code กรุณราป้อนค่า Customer Code")
            Exit Sub
        ElseIf txt_name.Text = "" Or txt_name.Text = Nothing Then
            MsgBox("ยังไม่ได้ป้อนค่า Customer Name กรุณราป้อนค่า Customer Name")
            Exit Sub
        End If

        Try
            SqlConn = Conn.OpenConnection("")
            ' The value returned for the code lookup is compared with zero: zero leads to an
            ' insert, anything else to an update of that code.
            chktable = Conn.SelectData(str_code, "tblCustomer_cnt", SqlConn)

            ' A full label or its one-letter code in any case maps to the stored letter C, S, N or
            ' A. Any other text, blank included, stops the save before anything is written.
            If cb_type.Text = "Consignee" Then
                type = "C"
            ElseIf cb_type.Text = "Shipper" Then
                type = "S"
            ElseIf cb_type.Text = "Notify Party" Then
                type = "N"
            ElseIf cb_type.Text = "Applicant" Then
                type = "A"
            ElseIf UCase(cb_type.Text) = "C" Then
                type = "C"
            ElseIf UCase(cb_type.Text) = "S" Then
                type = "S"
            ElseIf UCase(cb_type.Text) = "N" Then
                type = "N"
            ElseIf UCase(cb_type.Text) = "A" Then
                type = "A"
            Else
                MsgBox("กรุณาป้อน Customer Type ก่อนบันทึก")
                Conn.CloseConnection(SqlConn)
                Exit Sub
            End If

            If fAdd = True Then
                If chktable = 0 Then
                    Dim ds As New DataSet
                    Dim dt As New DataTable
                    Dim count As Integer = 0
                    Dim drName As DataRow
                    Dim custcode As String
                    custcode = ""
                    Dim str_name As String
                    str_name = "Select * from customer Where cust_name = '" & Replace(txt_name.Text, "'", "''") & "'"


                    ds = Conn.SelectDataset(str_name, "name", SqlConn)
                    dt = ds.Tables("name")
                    ' When several customers share the name, the loop leaves custcode at the last
                    ' matching row, so the warning names only that one.
                    count = dt.Rows.Count

                    For Each drName In dt.Rows
                        custcode = drName("cust_code").ToString
                    Next

                    If count > 0 Then
                        ' Answering No skips the insert and leaves flagupdate unchanged, so
                        ' btn_select stops at its check.
                        If MessageBox.Show("Duplicate Name in Code = " & custcode & ". Do you want To Save Data?", "Warning!!!", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                            str = "Insert INTO customer(cust_code,cust_name,cust_address,district,sub_province,province,post_code,company_tax_no,cust_country,cust_type,company_branch)" & _
                                                               "values('" & Replace(txt_code.Text, "'", "''") & "','" & Replace(txt_name.Text, "'", "''") & "'," & _
                                                               "'" & Replace(txt_address.Text, "'", "''") & "','" & Replace(txt_district.Text, "'", "''") & "','" & Replace(txt_subprovince.Text, "'", "''") & "'," & _
                                                               "'" & Replace(txt_province.Text, "'", "''") & "','" & Replace(txt_postcode.Text, "'", "''") & "','" & Replace(txt_taxno.Text, "'", "''") & "','" & Replace(cb_country.Text, "'", "''") & "','" & type & "','" & Replace(txt_branch.Text, "'", "''") & "')"

                            flagupdate = Conn.Update_Insert_Delete_Data(str, SqlConn)
                            If flagupdate = True Then
                                MsgBox("Add  Data Success")

                            Else
                                MsgBox("Add Data Unsuccess")
                            End If
                        End If

                    Else
                        str = "Insert INTO customer(cust_code,cust_name,cust_address,district,sub_province,province,post_code,company_tax_no,cust_country,cust_type,company_branch)" & _
                        "values('" & Replace(txt_code.Text, "'", "''") & "','" & Replace(txt_name.Text, "'", "''") & "'," & _
                        "'" & Replace(txt_address.Text, "'", "''") & "','" & Replace(txt_district.Text, "'", "''") & "','" & Replace(txt_subprovince.Text, "'", "''") & "'," & _
                        "'" & Replace(txt_province.Text, "'", "''") & "','" & Replace(txt_postcode.Text, "'", "''") & "','" & Replace(txt_taxno.Text, "'", "''") & "','" & Replace(cb_country.Text, "'", "''") & "','" & type & "','" & Replace(txt_branch.Text, "'", "''") & "')"

                        flagupdate = Conn.Update_Insert_Delete_Data(str, SqlConn)
                        If flagupdate = True Then
                            MsgBox("Add  Data Success")

                        Else
                            MsgBox("Add Data Unsuccess")
                        End If
                    End If

                Else
                    ' Declining the replace also leaves flagupdate unchanged, so nothing is
                    ' written and the form stays on the current values.
                    If MessageBox.Show("Do you want To Replace Data Code = " & txt_code.Text, "Warning !!!", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                        ' The row is found by the same code it sets, so the code itself is never
                        ' changed by an update.
                        str = "Update customer Set cust_code ='" & Replace(txt_code.Text, "'", "''") & "',cust_name = '" & Replace(txt_name.Text, "'", "''") & "'," & _
                                                                        "cust_address = '" & Replace(txt_address.Text, "'", "''") & "',district = '" & Replace(txt_district.Text, "'", "''") & "'," & _
                                                                        "sub_province = '" & Replace(txt_subprovince.Text, "'", "''") & "'," & _
                                                                        "province = '" & Replace(txt_province.Text, "'", "''") & "',post_code = '" & Replace(txt_postcode.Text, "'", "''") & "'," & _
                                                                        "company_tax_no = '" & Replace(txt_taxno.Text, "'", "''") & "'," & _
                                                                        "cust_type = '" & type & "',cust_country = '" & Replace(cb_country.Text, "'", "''") & "',company_branch = '" & Replace(txt_branch.Text, "'", "''") & "' where cust_code = '" & Replace(txt_code.Text, "'", "''") & "'"

                        flagupdate = Conn.Update_Insert_Delete_Data(str, SqlConn)
                        If flagupdate = True Then
                            MsgBox("Add  Data Success")

                        Else
                            MsgBox("Add Data Unsuccess")
                        End If

                    End If

                End If
            Else

                ' Edit mode writes without any prompt, inserting when the code is not yet stored,
                ' for example after a code typed into an enabled box.
                If chktable = 0 Then
                    str = "Insert INTO customer(cust_code,cust_name,cust_address,district,sub_province,province,post_code,company_tax_no,cust_country,cust_type,company_branch)" & _
                    "values('" & Replace(txt_code.Text, "'", "''") & "','" & Replace(txt_name.Text, "'", "''") & "'," & _
                    "'" & Replace(txt_address.Text, "'", "''") & "','" & Replace(txt_district.Text, "'", "''") & "','" & Replace(txt_subprovince.Text, "'", "''") & "'," & _
                    "'" & Replace(txt_province.Text, "'", "''") & "','" & Replace(txt_postcode.Text, "'", "''") & "','" & Replace(txt_taxno.Text, "'", "''") & "','" & Replace(cb_country.Text, "'", "''") & "','" & type & "','" & Replace(txt_branch.Text, "'", "''") & "')"
                Else
                    str = "Update customer Set cust_code ='" & Replace(txt_code.Text, "'", "''") & "',cust_name = '" & Replace(txt_name.Text, "'", "''") & "'," & _
                                                                    "cust_address = '" & Replace(txt_address.Text, "'", "''") & "',district = '" & Replace(txt_district.Text, "'", "''") & "'," & _
                                                                    "sub_province = '" & Replace(txt_subprovince.Text, "'", "''") & "'," & _
                                                                    "province = '" & Replace(txt_province.Text, "'", "''") & "',post_code = '" & Replace(txt_postcode.Text, "'", "''") & "'," & _
                                                                    "company_tax_no = '" & Replace(txt_taxno.Text, "'", "''") & "'," & _
                                                                    "cust_type = '" & type & "',cust_country = '" & Replace(cb_country.Text, "'", "''") & "',company_branch = '" & Replace(txt_branch.Text, "'", "''") & "' where cust_code = '" & Replace(txt_code.Text, "'", "''") & "'"
                End If


                flagupdate = Conn.Update_Insert_Delete_Data(str, SqlConn)
                If flagupdate = True Then
                    MsgBox("Update Success")
                Else
                    MsgBox("Update Unsuccess")
                End If

            End If

            Conn.CloseConnection(SqlConn)
            ' Disabling the code box after a save keeps further saves on the same record until Add
            ' clears the fields.
            txt_code.Enabled = False

            ' Narrows the list to the code just saved; Set_DataGrid then shows that one row and
            ' reloads the edit boxes from the database.
            StrSql = "select * from customer where cust_code = '" & Replace(txt_code.Text, "'", "''") & "'"

            Set_DataGrid()

            fAdd = False
        Catch ex As Exception
            MsgBox("Update ไม่สำเร็จ มีขนาด Field เกินฐานข้อมูล")
            Conn.CloseConnection(SqlConn)

        End Try

    End Sub

    ''' <summary>
    ''' Copies the selected row into the edit controls by subitem index and puts the form in edit
    ''' mode with the code locked. The stored type letter is turned back into its label, for example
    ''' "S" becomes "Shipper", which btn_save_Click maps back to "S".
    ''' </summary>
    Private Sub lst_Customer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Customer.Click
        If lst_Customer.SelectedItems.Count > 0 Then
            fAdd = False
            txt_code.Enabled = False
            Dim str_sql As String
            Dim oDataSet As New DataSet
            Dim type As String
            With lst_Customer
                ' The country combo is rebound to a one-row query for the row's country code, with
                ' the code as both display and value, so the box shows the bare code.
                str_sql = "select * from country where country_code = '" & Replace(lst_Customer.SelectedItems(0).SubItems.Item(11).Text, "'", "''") & "'"
                txt_code.Text = .SelectedItems(0).SubItems(1).Text
                If .SelectedItems(0).SubItems(2).Text = "C" Then
                    type = "Consignee"
                ElseIf .SelectedItems(0).SubItems(2).Text = "S" Then
                    type = "Shipper"
                ElseIf .SelectedItems(0).SubItems(2).Text = "N" Then
                    type = "Notify Party"
                ElseIf .SelectedItems(0).SubItems(2).Text = "A" Then
                    type = "Applicant"
                End If
                cb_type.Text = type
                txt_name.Text = .SelectedItems(0).SubItems(3).Text
                txt_address.Text = .SelectedItems(0).SubItems(6).Text
                txt_district.Text = .SelectedItems(0).SubItems(7).Text
                txt_subprovince.Text = .SelectedItems(0).SubItems(8).Text
                txt_province.Text = .SelectedItems(0).SubItems(9).Text
                txt_postcode.Text = .SelectedItems(0).SubItems(10).Text
                txt_taxno.Text = .SelectedItems(0).SubItems(4).Text
                txt_branch.Text = .SelectedItems(0).SubItems(5).Text
                Set_Dropdown(str_sql, "tblCountry", cb_country, "country_code", "country_code")

            End With

        End If
    End Sub

    ''' <summary>
    ''' Builds the list query from the search boxes; the first non-blank filter starts the Where
    ''' clause and later ones are joined with and. For example code "A1", blank name and type
    ''' "Shipper" give " Select * from customer  Where cust_code like '%A1%'  and cust_type = 'S' ".
    ''' </summary>
    Private Sub btn_list_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_list.Click
        StrSql = " Select * from customer "
        Dim ahere As String
        Dim custcode As String = txt_carCode.Text
        Dim custname As String = txt_carName.Text
        Dim custtype As String = ""
        ' Only the four full labels set a type filter; any other text, including a single letter,
        ' leaves the type unfiltered.
        If cb_carType.Text = "Shipper" Then
            custtype = "S"
        ElseIf cb_carType.Text = "Consignee" Then
            custtype = "C"
        ElseIf cb_carType.Text = "Notify Party" Then
            custtype = "N"
        ElseIf cb_carType.Text = "Applicant" Then
            custtype = "A"
        End If

        ahere = ""

        If Trim(custcode) <> "" Then
            If Trim(ahere) = "" Then
                ' Code and name are matched as substrings with like and surrounding % signs, after
                ' trimming and doubling single quotes.
                ahere = " Where cust_code like '%" & Replace(Trim(custcode), "'", "''") & "%' "
            Else
                ahere &= " and cust_code like '%" & Replace(Trim(custcode), "'", "''") & "%' "
            End If
        End If
        If Trim(custname) <> "" Then
            If Trim(ahere) = "" Then
                ahere = " Where cust_name like '%" & Replace(Trim(custname), "'", "''") & "%' "
            Else
                ahere &= " and cust_name like '%" & Replace(Trim(custname), "'", "''") & "%' "
            End If
        End If
        If Trim(custtype) <> "" Then
            If Trim(ahere) = "" Then
                ahere = " Where cust_type = '" & Trim(custtype) & "' "
            Else
                ahere &= " and cust_type = '" & Trim(custtype) & "' "
            End If
        End If


        StrSql &= ahere

        Set_DataGrid()
        fAdd = False
    End Sub

    ''' <summary>
    ''' Saves first and stays open if nothing was saved, then copies the fields for the document
    ''' that opened the form. Only the first
    ''' True flag is used, checked in the order shipper, consignee, notify, applicant. An exception
    ''' anywhere leaves the form open.
    ''' </summary>
    Private Sub btn_select_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_select.Click

        Try
            ' btn_save_Click runs in place here and sets flagupdate only when a write is
            ' attempted, so a blank field, a bad type or a declined prompt all stop before the
            ' selection.
            flagupdate = False
            btn_save_Click(sender, e)
            If flagupdate = False Then Exit Sub

            If sFlagshp = True Then

                Select_shipper()
                sCusCode = txt_code.Text
            ElseIf sFlagcon = True Then

                Select_consignee()
                sCusCode = txt_code.Text
            ElseIf sFlagnot = True Then

                Select_notify()
                sCusCode = txt_code.Text
            ElseIf sFlagapp = True Then

                Select_applicant()
                sCusCode = txt_code.Text
            End If
            ' sCustype is cleared here and the customer code is passed back in sCusCode; the four
            ' selection flags are left as they are.
            sEntryToCus = False
            sCustype = ""
            Me.Close()

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' New String(9) makes ten slots, 0 to 9; slots 0 to 8 get country, name, address, district,
    ''' sub province, province, post code, tax no and branch, and slot 9 stays Nothing. The three
    ''' methods below fill their own arrays in the same order.
    ''' </summary>
    Private Sub Select_shipper()

        shp_array = New String(9) {}
        shp_array(0) = cb_country.Text
        shp_array(1) = txt_name.Text
        shp_array(2) = txt_address.Text
        shp_array(3) = txt_district.Text
        shp_array(4) = txt_subprovince.Text
        shp_array(5) = txt_province.Text
        shp_array(6) = txt_postcode.Text
        shp_array(7) = txt_taxno.Text
        shp_array(8) = txt_branch.Text
    End Sub
    ''' <summary>
    ''' Same layout as Select_shipper, written to con_array for the consignee.
    ''' </summary>
    Private Sub Select_consignee()
        con_array = New String(9) {}
        con_array(0) = cb_country.Text
        con_array(1) = txt_name.Text
        con_array(2) = txt_address.Text
        con_array(3) = txt_district.Text
        con_array(4) = txt_subprovince.Text
        con_array(5) = txt_province.Text
        con_array(6) = txt_postcode.Text
        con_array(7) = txt_taxno.Text
        con_array(8) = txt_branch.Text
    End Sub
    ''' <summary>
    ''' Same layout as Select_shipper, written to not_array for the notify party.
    ''' </summary>
    Private Sub Select_notify()
        not_array = New String(9) {}
        not_array(0) = cb_country.Text
        not_array(1) = txt_name.Text
        not_array(2) = txt_address.Text
        not_array(3) = txt_district.Text
        not_array(4) = txt_subprovince.Text
        not_array(5) = txt_province.Text
        not_array(6) = txt_postcode.Text
        not_array(7) = txt_taxno.Text
        not_array(8) = txt_branch.Text
    End Sub
    ''' <summary>
    ''' Same layout as Select_shipper, written to app_array for the applicant.
    ''' </summary>
    Private Sub Select_applicant()
        app_array = New String(9) {}
        app_array(0) = cb_country.Text
        app_array(1) = txt_name.Text
        app_array(2) = txt_address.Text
        app_array(3) = txt_district.Text
        app_array(4) = txt_subprovince.Text
        app_array(5) = txt_province.Text
        app_array(6) = txt_postcode.Text
        app_array(7) = txt_taxno.Text
        app_array(8) = txt_branch.Text
    End Sub
    ''' <summary>
    ''' Unlike btn_close, this also clears sCustype, and it always resets the flags because the
    ''' button is shown only in lookup mode.
    ''' </summary>
    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        sEntryToCus = False
        sFlagshp = False
        sFlagcon = False
        sFlagnot = False
        sFlagapp = False
        sCusCode = ""
        sCustype = ""
        Me.Close()
    End Sub

    ''' <summary>
    ''' Both branches close the form; the lookup branch first resets the shared flags, which leaves
    ''' nothing for FormClosed to clear.
    ''' </summary>
    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        If sEntryToCus = True Then
            sEntryToCus = False
            sFlagshp = False
            sFlagcon = False
            sFlagnot = False
            sFlagapp = False
            sCusCode = ""
            Me.Close()
        Else
            Me.Close()
        End If
        fAdd = False
    End Sub
#End Region

    ''' <summary>
    ''' Key codes under 32 are control keys such as Tab (9), Enter (13) and Escape (27); they pass
    ''' False to DropList, while any other key passes True if the list is not already open.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As System.Windows.Forms.ComboBox, ByVal e As System.Windows.Forms.KeyEventArgs)
        With cbo
            If CInt(e.KeyCode) < 32 Then
                DropList(cbo, False)
            Else
                If Not .DroppedDown Then DropList(cbo, True)
            End If
        End With
    End Function

    ''' <summary>
    ''' Typing in the country box goes through DDLshowlist so the list opens on printable keys.
    ''' </summary>
    Private Sub cb_country_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cb_country.KeyDown
        Call DDLshowlist(cb_country, e)
    End Sub

    ''' <summary>
    ''' Keeps the text before the first "|", so a picked item such as "XX | Name" becomes "XX " with
    ''' the space left before the bar; text without a bar is kept whole.
    ''' </summary>
    Private Sub cb_country_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb_country.Leave
        Dim wArrSt As Array
        wArrSt = Split(cb_country.Text, "|")
        cb_country.Text = wArrSt(0)
    End Sub

    ''' <summary>
    ''' Repeats the Leave trimming; running it twice does no harm, since text already cut has no "|"
    ''' left.
    ''' </summary>
    Private Sub cb_country_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb_country.LostFocus
        Dim wArrSt As Array
        wArrSt = Split(cb_country.Text, "|")
        cb_country.Text = wArrSt(0)
    End Sub
End Class
