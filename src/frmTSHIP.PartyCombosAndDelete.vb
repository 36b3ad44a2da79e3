' Handles the party lookup combo boxes, the item detail list and item deletion on the frmTSHIP
' form. The applicant, broker and bank account combos look up the selected value in the database
' and fill the matching name, branch or bank text boxes. The broker and bank combos also reload
' their lists on DropDown, pass key presses to DDLshowlist, and narrow the list to the chosen
' value on LostFocus. Clicking a row in lsDetail loads that item's fields, latest exchange rate
' and related counts, and deleting removes the item from four tship tables and then renumbers the
' remaining items. Database handlers open the shared SqlConn through Conn before their queries and
' close it afterwards, and the form exchanges sReferenceNo with the dialogs it opens.
Partial Public Class frmTSHIP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the applicant name and branch from tblBroker_Applicant for the selected tax number.
    ''' Empty text or a missing, DBNull or empty selected value skips the query. Single quotes in
    ''' the value are doubled so the value stays inside the SQL string literal. If several rows
    ''' match, the loop leaves the last row's values, and if none match, the text boxes keep their
    ''' old contents.
    ''' </summary>
    Private Sub cbApplicantTaxno_SelectedValueChanged(sender As System.Object, e As System.EventArgs) Handles cbApplicantTaxno.SelectedValueChanged
        Dim sSql As String = ""
        Dim dsx As New DataSet
        Dim dtx As New DataTable
        If cbApplicantTaxno.Text <> "" Then
            If cbApplicantTaxno.SelectedValue Is Nothing OrElse IsDBNull(cbApplicantTaxno.SelectedValue) = True OrElse cbApplicantTaxno.SelectedValue.ToString = Nothing Then
            Else
                sSql = "Select ApplicantNameEN ,ApplicantBranch  from tblBroker_Applicant Where ApplicantTaxno = '" & Replace(cbApplicantTaxno.SelectedValue.ToString, "'", "''") & "'"
                SqlConn = Conn.OpenConnection("")
                dsx = Conn.SelectDataset(sSql, "Type", SqlConn)
                dtx = dsx.Tables("Type")
                For Each drx In dtx.Rows
                    txApplicantName.Text() = drx("ApplicantNameEN").ToString
                    txApplicantBranch.Text() = drx("ApplicantBranch").ToString
                Next
                Conn.CloseConnection(SqlConn)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the same applicant lookup as the SelectedValueChanged handler, but fires when the user
    ''' commits a choice from the list.
    ''' </summary>
    Private Sub cbApplicantTaxno_SelectionChangeCommitted(sender As System.Object, e As System.EventArgs) Handles cbApplicantTaxno.SelectionChangeCommitted
        Dim sSql As String = ""
        Dim dsx As New DataSet
        Dim dtx As New DataTable
        If cbApplicantTaxno.Text <> "" Then
            If IsDBNull(cbApplicantTaxno.SelectedValue) = True Or cbApplicantTaxno.SelectedValue.ToString = Nothing Then
            Else
                sSql = "Select ApplicantNameEN ,ApplicantBranch  from tblBroker_Applicant Where ApplicantTaxno = '" & Replace(cbApplicantTaxno.SelectedValue.ToString, "'", "''") & "'"
                SqlConn = Conn.OpenConnection("")
                dsx = Conn.SelectDataset(sSql, "Type", SqlConn)
                dtx = dsx.Tables("Type")
                For Each drx In dtx.Rows
                    txApplicantName.Text() = drx("ApplicantNameEN").ToString
                    txApplicantBranch.Text() = drx("ApplicantBranch").ToString
                Next
                Conn.CloseConnection(SqlConn)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the broker list from customer rows with a non-empty company_tax_no, showing cust_name
    ''' and keeping the tax number as the value. With empty text the whole list is loaded. Otherwise
    ''' SetCursorDDL gets the same query plus a filter on the typed tax number, and the text it
    ''' returns is searched for in the reloaded list.
    ''' </summary>
    Private Sub cbBrokerTaxno_DropDown(sender As System.Object, e As System.EventArgs) Handles cbBrokerTaxno.DropDown
        Dim qr As String = ""
        If cbBrokerTaxno.Text = "" Then
            qr = " Select cust_name as Show,company_tax_no  from customer where company_tax_no is not null and company_tax_no <> ''  "
            Call Set_Dropdown(qr, "customer", cbBrokerTaxno, "Show", "company_tax_no")
        Else
            qr = " Select cust_name as Show,company_tax_no  from customer where company_tax_no is not null and company_tax_no <> ''  "
            Dim reVal As String = ""
            reVal = SetCursorDDL(qr, "customer_", " and company_tax_no = '" & Replace(cbBrokerTaxno.Text, "'", "''") & "'")
            Call Set_Dropdown(qr, "customer", cbBrokerTaxno, "Show", "company_tax_no")
            ' When the list has more than two items, the search starts after item 1; otherwise it
            ' starts at -1, which means from the first item. For example, 5 items give a start of
            ' 1 and 2 items give -1. Only a result above 0 is applied, so a match at index 0 never
            ' becomes the selection, and a miss (-1) leaves the selection unchanged.
            Dim nResult As Integer = cbBrokerTaxno.FindStringExact(reVal, If(cbBrokerTaxno.Items.Count > 2, 1, -1))
            If nResult > 0 Then
                cbBrokerTaxno.SelectedIndex = nResult
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hands every key press on the broker combo to DDLshowlist.
    ''' </summary>
    Private Sub cbBrokerTaxno_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cbBrokerTaxno.KeyDown
        Call DDLshowlist(cbBrokerTaxno, e)
    End Sub

    ''' <summary>
    ''' When the combo loses focus with a valid selection, the list is rebuilt from a query that
    ''' returns only the selected tax number, through Set_Dropdown2 keyed on company_tax_no. Empty
    ''' text clears txBrokerName.
    ''' </summary>
    Private Sub cbBrokerTaxno_LostFocus(sender As Object, e As System.EventArgs) Handles cbBrokerTaxno.LostFocus
        Dim qr As String = ""
        If cbBrokerTaxno.Text <> "" Then
            If cbBrokerTaxno.SelectedValue Is Nothing OrElse IsDBNull(cbBrokerTaxno.SelectedValue) = True OrElse cbBrokerTaxno.SelectedValue.ToString = Nothing Then
            Else
                qr = " Select company_tax_no from customer where company_tax_no = '" & Replace(cbBrokerTaxno.SelectedValue.ToString, "'", "''") & "'"
                Call Set_Dropdown2(qr, "customer", cbBrokerTaxno, "company_tax_no")
            End If
        Else
            txBrokerName.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Looks up cust_name and company_branch for the selected tax number and writes them to the
    ''' broker text boxes. The guards, quote doubling and last-row-wins behaviour match the
    ''' applicant handler.
    ''' </summary>
    Private Sub cbBrokerTaxno_SelectedValueChanged(sender As System.Object, e As System.EventArgs) Handles cbBrokerTaxno.SelectedValueChanged
        Dim sSql As String = ""
        Dim dsx As New DataSet
        Dim dtx As New DataTable
        If cbBrokerTaxno.Text <> "" Then
            If cbBrokerTaxno.SelectedValue Is Nothing OrElse IsDBNull(cbBrokerTaxno.SelectedValue) = True OrElse cbBrokerTaxno.SelectedValue.ToString = Nothing Then
            Else
                sSql = "Select cust_name ,company_branch  from customer Where company_tax_no = '" & Replace(cbBrokerTaxno.SelectedValue.ToString, "'", "''") & "'"
                SqlConn = Conn.OpenConnection("")
                dsx = Conn.SelectDataset(sSql, "Type", SqlConn)
                dtx = dsx.Tables("Type")
                For Each drx In dtx.Rows
                    txBrokerName.Text() = drx("cust_name").ToString
                    txBrokerBranch.Text() = drx("company_branch").ToString
                Next
                Conn.CloseConnection(SqlConn)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the same broker lookup as the SelectedValueChanged handler, but fires when the user
    ''' commits a list choice.
    ''' </summary>
    Private Sub cbBrokerTaxno_SelectionChangeCommitted(sender As System.Object, e As System.EventArgs) Handles cbBrokerTaxno.SelectionChangeCommitted
        Dim sSql As String = ""
        Dim dsx As New DataSet
        Dim dtx As New DataTable
        If cbBrokerTaxno.Text <> "" Then
            If IsDBNull(cbBrokerTaxno.SelectedValue) = True Or cbBrokerTaxno.SelectedValue.ToString = Nothing Then
            Else
                sSql = " Select cust_name ,company_branch  from customer Where company_tax_no = '" & Replace(cbBrokerTaxno.SelectedValue.ToString, "'", "''") & "'"
                SqlConn = Conn.OpenConnection("")
                dsx = Conn.SelectDataset(sSql, "Type", SqlConn)
                dtx = dsx.Tables("Type")
                For Each drx In dtx.Rows
                    txBrokerName.Text() = drx("cust_name").ToString
                    txBrokerBranch.Text() = drx("company_branch").ToString
                Next
                Conn.CloseConnection(SqlConn)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads tblBank into the account combo, displaying the account number, " | " and BankName as
    ''' one string, while keeping BankAccountNumber as the value. Typed text is matched against the
    ''' reloaded list the same way as in the broker DropDown.
    ''' </summary>
    Private Sub txAccount_DropDown(sender As System.Object, e As System.EventArgs) Handles txAccount.DropDown
        Dim qr As String = ""
        If txAccount.Text = "" Then
            qr = " Select BankAccountNumber +' | '+ BankName as Show,BankAccountNumber from tblBank "
            Call Set_Dropdown(qr, "tblBank", txAccount, "Show", "BankAccountNumber")
        Else
            qr = " Select BankAccountNumber +' | '+ BankName as Show,BankAccountNumber  from tblBank "
            Dim reVal As String = ""
            reVal = SetCursorDDL(qr, "tblBank_", " and BankAccountNumber = '" & Replace(txAccount.Text, "'", "''") & "'")
            Call Set_Dropdown(qr, "tblBank", txAccount, "Show", "BankAccountNumber")
            Dim nResult As Integer = txAccount.FindStringExact(reVal, If(txAccount.Items.Count > 2, 1, -1))
            If nResult > 0 Then
                txAccount.SelectedIndex = nResult
            End If
        End If

    End Sub

    ''' <summary>
    ''' Hands every key press on the account combo to DDLshowlist.
    ''' </summary>
    Private Sub txAccount_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txAccount.KeyDown
        Call DDLshowlist(txAccount, e)
    End Sub

    ''' <summary>
    ''' On leaving the combo with a valid selection, the list is narrowed to that single account
    ''' through Set_Dropdown2. With empty text, the bank code, bank name and branch boxes are
    ''' cleared.
    ''' </summary>
    Private Sub txAccount_LostFocus(sender As Object, e As System.EventArgs) Handles txAccount.LostFocus
        Dim qr As String = ""
        If txAccount.Text <> "" Then
            If txAccount.SelectedValue Is Nothing OrElse IsDBNull(txAccount.SelectedValue) = True OrElse txAccount.SelectedValue.ToString = Nothing Then
            Else
                qr = " Select BankAccountNumber from tblBank where BankAccountNumber = '" & Replace(txAccount.SelectedValue.ToString, "'", "''") & "'"
                Call Set_Dropdown2(qr, "tblBank", txAccount, "BankAccountNumber")
            End If
        Else
            txBankCode.Text = ""
            txBank.Text = ""
            txGBankBranch.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Reads BankName, BankCode and BankBranchCode of the selected account from tblBank into
    ''' txBank, txBankCode and txGBankBranch. Skip conditions and last-row-wins behaviour are the
    ''' same as in the other lookups.
    ''' </summary>
    Private Sub txAccount_SelectedValueChanged(sender As System.Object, e As System.EventArgs) Handles txAccount.SelectedValueChanged
        Dim sSql As String = ""
        Dim dsx As New DataSet
        Dim dtx As New DataTable
        If txAccount.Text <> "" Then
            If txAccount.SelectedValue Is Nothing OrElse IsDBNull(txAccount.SelectedValue) = True OrElse txAccount.SelectedValue.ToString = Nothing Then
            Else
                sSql = " Select * from tblBank Where BankAccountNumber = '" & Replace(txAccount.SelectedValue.ToString, "'", "''") & "'"
                SqlConn = Conn.OpenConnection("")
                dsx = Conn.SelectDataset(sSql, "Type", SqlConn)
                dtx = dsx.Tables("Type")
                For Each drx In dtx.Rows
                    txBank.Text() = drx("BankName").ToString
                    txBankCode.Text() = drx("BankCode").ToString
                    txGBankBranch.Text() = drx("BankBranchCode").ToString
                Next
                Conn.CloseConnection(SqlConn)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs the same bank lookup as the SelectedValueChanged handler, but fires when a choice is
    ''' committed from the list.
    ''' </summary>
    Private Sub txAccount_SelectionChangeCommitted(sender As System.Object, e As System.EventArgs) Handles txAccount.SelectionChangeCommitted
        Dim sSql As String = ""
        Dim dsx As New DataSet
        Dim dtx As New DataTable
        If txAccount.Text <> "" Then
            If IsDBNull(txAccount.SelectedValue) = True Or txAccount.SelectedValue.ToString = Nothing Then
            Else
                sSql = " Select * from tblBank Where BankAccountNumber = '" & Replace(txAccount.SelectedValue.ToString, "'", "''") & "'"
                SqlConn = Conn.OpenConnection("")
                dsx = Conn.SelectDataset(sSql, "Type", SqlConn)
                dtx = dsx.Tables("Type")
                For Each drx In dtx.Rows
                    txBank.Text() = drx("BankName").ToString
                    txBankCode.Text() = drx("BankCode").ToString
                    txGBankBranch.Text() = drx("BankBranchCode").ToString
                Next
                Conn.CloseConnection(SqlConn)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Passes the current reference, item and movement indicator to frmTshipMMAN through the shared
    ''' sReferenceNo, sItemNo and sMovement variables. These are set before the modal ShowDialog
    ''' call so they are in place while it runs. After the dialog closes, the header and grid are
    ''' reloaded from sReferenceNo.
    ''' </summary>
    Private Sub btImMMAN_Click(sender As System.Object, e As System.EventArgs) Handles btImMMAN.Click
        sReferenceNo = txRefno.Text
        sItemNo = txItem.Text
        sMovement = cbIndicator.Text

        frmTshipMMAN.ShowDialog()

        Call SetDataToUI(sReferenceNo)
        Call Set_DataGrid(sReferenceNo)

    End Sub

    ''' <summary>
    ''' Sets sCaseSelectVSL to "TSHIP" before opening frmSelectdata. The form is reloaded only if
    ''' sReferenceNo is non-empty after the dialog closes. sReferenceNo is reset to an empty string
    ''' at the end, whether or not a reload happened.
    ''' </summary>
    Private Sub btEdit_Click(sender As System.Object, e As System.EventArgs) Handles btEdit.Click
        sCaseSelectVSL = "TSHIP"
        frmSelectdata.ShowDialog()
        If sReferenceNo <> "" Then
            Call SetDataToUI(sReferenceNo)
            Call Set_DataGrid(sReferenceNo)
        End If
        sReferenceNo = ""
    End Sub

    ''' <summary>
    ''' Clears the detail fields through emptyDetail.
    ''' </summary>
    Private Sub btAdd_Click(sender As System.Object, e As System.EventArgs) Handles btAdd.Click
        Call emptyDetail()
    End Sub

    ''' <summary>
    ''' Loads the item picked in lsDetail. SubItems(1) holds the item number used in the query, and
    ''' SubItems(2) supplies the status text. Nothing happens when no row is selected.
    ''' </summary>
    Private Sub lsDetail_Click(sender As System.Object, e As System.EventArgs) Handles lsDetail.Click
        Dim reVal As String = ""
        Dim SqlSel As String = ""
        Dim cntPD As Integer
        Dim cntSD As Integer
        If lsDetail.SelectedItems.Count > 0 Then
            SqlConn = Conn.OpenConnection("")
            reVal = lsDetail.SelectedItems(0).SubItems(1).Text
            SqlSel = "Select * from tship_bl_edi where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "' and ItemNo = '" & Replace(reVal, "'", "''") & "'"
            ds = Conn.SelectDataset(SqlSel, "SelBL", SqlConn)
            dt = ds.Tables("SelBL")
            ' The detail fields are cleared before the loop, so if no tship_bl_edi row matches,
            ' they stay empty instead of showing the previous item.
            Call emptyDetail()
            For Each dr In dt.Rows
                Dim qr As String = ""
                Dim dsx2 As New DataSet
                Dim dtx2 As New DataTable
                txItem.Text = dr("ItemNo").ToString
                txProduct.Text = dr("ProductCode").ToString
                txTariff.Text = dr("TariffCode").ToString
                txTariffSeq.Text = dr("TariffSequence").ToString
                txStatCode.Text = dr("StatisticalCode").ToString
                txStatus.Text = lsDetail.SelectedItems(0).SubItems(2).Text
                txtGoodsDescTH.Text = dr("GoodsDescTH").ToString
                txGoodsDescEN.Text = dr("GoodsDescEN").ToString
                cbCurr_Inv.Text = dr("InvoiceCurrencyCode").ToString
                ' Takes the newest rate for the invoice currency: rows are sorted by StartDate in
                ' descending order and Top 1 keeps the first. If no rate row exists, the rate and
                ' base boxes keep what emptyDetail left.
                qr = " Select Top 1 * from tblExchangeRateIM Where CurrencyCountryCode = '" & Replace(dr("InvoiceCurrencyCode").ToString, "'", "''") & "' order by StartDate DESC"
                ' The shared connection is closed and reopened before the rate query. That new
                ' connection also serves the two count queries below and is closed after the loop.
                Conn.CloseConnection(SqlConn)
                SqlConn = Conn.OpenConnection("")
                dsx2 = Conn.SelectDataset(qr, "Type", SqlConn)
                dtx2 = dsx2.Tables("Type")
                For Each dr2 In dtx2.Rows
                    txRate_Inv.Text() = dr2("BathCurrency").ToString
                    txbase_Inv.Text() = dr2("BaseCurrency").ToString
                Next

                ' A zero value is shown as an empty box, and any text CDec cannot convert lands in
                ' the Catch and also blanks the box. Other values are formatted with group
                ' separators and two decimals; for example, 1234.5 becomes "1,234.50".
                Try
                    If CDec(dr("InvoiceValueForeign").ToString) = 0 Then
                        txFOBForeign_Inv.Text = ""
                    Else
                        txFOBForeign_Inv.Text = CDec(dr("InvoiceValueForeign").ToString).ToString("##,###.#0")
                    End If
                Catch ex As Exception
                    txFOBForeign_Inv.Text = ""
                End Try

                txRemark.Text = dr("Remark").ToString
                ' The integers returned by Conn.SelectData for this item's tship_imp_edi and
                ' tship_permit_edi rows are shown in txPD_cnt and txSD_cnt.
                cntPD = Conn.SelectData("select * from tship_imp_edi Where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "' and ItemNo = '" & Replace(txItem.Text, "'", "''") & "'", "cntPD", SqlConn)
                txPD_cnt.Text = cntPD.ToString
                cntSD = Conn.SelectData("select * from tship_permit_edi Where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "' and ItemNo = '" & Replace(txItem.Text, "'", "''") & "'", "cntSD", SqlConn)
                txSD_cnt.Text = cntSD.ToString
            Next
            Conn.CloseConnection(SqlConn)

        End If
    End Sub

    Private Sub btClose_Click(sender As System.Object, e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' After a Yes/No confirmation, deletes one item from tship_bl_edi, tship_imp_edi,
    ''' tship_exp_edi and tship_permit_edi. The item is keyed on the reference number and on the
    ''' item number held in txItem, which lsDetail_Click filled, not read directly from the list
    ''' selection. With no list row selected, a prompt is shown and the handler exits.
    ''' </summary>
    Private Sub btDel_Click(sender As System.Object, e As System.EventArgs) Handles btDel.Click
        Dim sSqlDEL As String
        Dim sSqlDEL1 As String
        Dim sSqlDEL2 As String
        Dim sSqlDEL3 As String
        If lsDetail.SelectedItems.Count <= 0 Then
            MsgBox("กรุณาเลือก BL Record ก่อนทำการ Delete")
            Exit Sub
        Else
            If MessageBox.Show("ต้องการลบ Item No. : " + txItem.Text + " ใช่ไหม  [Yes/No] ?", "Warning !!!", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                Try

                    SqlConn = Conn.OpenConnection("")
                    sSqlDEL = "Delete From tship_bl_edi where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "' and ItemNo = '" & Replace(txItem.Text, "'", "''") & "'"

                    Conn.Update_Insert_Delete_Data(sSqlDEL, SqlConn)
                    sSqlDEL1 = "Delete From tship_imp_edi where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "' and ItemNo = '" & Replace(txItem.Text, "'", "''") & "'"

                    Conn.Update_Insert_Delete_Data(sSqlDEL1, SqlConn)
                    sSqlDEL2 = "Delete From tship_exp_edi where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "' and ItemNo = '" & Replace(txItem.Text, "'", "''") & "'"

                    Conn.Update_Insert_Delete_Data(sSqlDEL2, SqlConn)
                    sSqlDEL3 = "Delete From tship_permit_edi where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "' and ItemNo = '" & Replace(txItem.Text, "'", "''") & "'"

                    Conn.Update_Insert_Delete_Data(sSqlDEL3, SqlConn)

                    ' All deletes have run by this point; an exception in any of them skips
                    ' the renumbering and goes to the Catch.
                    MsgBox("Delete Success")
                    ' On success the form is cleared and the connection closed. UpdateSeqNo then
                    ' renumbers the remaining items on its own connection, and the grid is
                    ' reloaded.
                    Call emptyDetail()
                    Conn.CloseConnection(SqlConn)
                    Call UpdateSeqNo()

                    Set_DataGrid(txRefno.Text)

                    Conn.CloseConnection(SqlConn)
                Catch ex As Exception

                    ' The message includes the full exception text. CloseConnection is called here
                    ' too, so the connection opened above is closed on failure as well.
                    MsgBox("Delete Unsuccess : " & ex.ToString)

                    Conn.CloseConnection(SqlConn)
                End Try
            Else

            End If
        End If
    End Sub

    ''' <summary>
    ''' Renumbers the items of the current reference to 1, 2, 3 and so on, in their numeric order,
    ''' across all four tship tables, then reloads the grid. For example, after item 2 of 1, 2, 3 is
    ''' deleted, item 3 becomes 2 and item 1 stays 1.
    ''' </summary>
    Private Sub UpdateSeqNo()
        Dim cntRow As Integer
        Dim qr As String
        SqlConn = Conn.OpenConnection("")
        ' The CAST to int makes the sort numeric, so "10" comes after "9" rather than after "1".
        qr = "Select * from tship_bl_edi where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "' order by CAST(ItemNo AS int)"
        ds = Conn.SelectDataset(qr, "SelBL", SqlConn)
        dt = ds.Tables("SelBL")

        Dim sSqlUPD As String = ""
        For Each dr In dt.Rows
            ' With distinct positive ItemNo values sorted in ascending order, the k-th row's old
            ' number is at least k and every later row's is larger. A new number therefore never
            ' collides with an item not yet renumbered.
            cntRow = cntRow + 1
            ' The WHERE uses the old ItemNo held in the loaded DataTable, so the bl, imp, exp and
            ' permit rows of one item all move to the same new number.
            sSqlUPD = "Update tship_bl_edi Set ItemNo = '" & cntRow.ToString & "' Where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "' and ItemNo = '" & Replace(dr("ItemNo").ToString, "'", "''") & "'"
            Conn.Update_Insert_Delete_Data(sSqlUPD, SqlConn)
            sSqlUPD = "Update tship_imp_edi Set ItemNo = '" & cntRow.ToString & "' Where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "' and ItemNo = '" & Replace(dr("ItemNo").ToString, "'", "''") & "'"
            Conn.Update_Insert_Delete_Data(sSqlUPD, SqlConn)
            sSqlUPD = "Update tship_exp_edi Set ItemNo = '" & cntRow.ToString & "' Where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "' and ItemNo = '" & Replace(dr("ItemNo").ToString, "'", "''") & "'"
            Conn.Update_Insert_Delete_Data(sSqlUPD, SqlConn)
            sSqlUPD = "Update tship_permit_edi Set ItemNo = '" & cntRow.ToString & "' Where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "' and ItemNo = '" & Replace(dr("ItemNo").ToString, "'", "''") & "'"
            Conn.Update_Insert_Delete_Data(sSqlUPD, SqlConn)
        Next


        Conn.CloseConnection(SqlConn)
        Call Set_DataGrid(txRefno.Text)
    End Sub

End Class
