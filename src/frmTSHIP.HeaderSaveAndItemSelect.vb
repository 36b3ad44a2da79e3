' Saves a transhipment header to tship_edi, resets the form for a new entry, and fills the item
' detail panel when a row in lsDetail is selected. The save handler checks the required fields and
' the guarantee method/type pairs. It fills the sender ID from profile_applicant when blank, and
' takes applicant details from profile_applicant or from tblBroker_Applicant depending on whether
' a broker tax number is entered. It then inserts a row under a newly generated reference number,
' or updates the row matching txRefno, and reloads the form through SetDataToUI. Every query opens
' and closes the form-level SqlConn through Conn and shares the form-level ds, dt and sSQLrec with
' other members.
Partial Public Class frmTSHIP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal, e.g. O'Neil
    ''' becomes O''Neil; every text value this file builds into SQL passes through it.
    ''' </summary>
    Private Shared Function SqlEscape(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Header fields are validated before any database work; each failed check shows a message,
    ''' focuses the offending control and exits without saving.
    ''' </summary>
    Private Sub btHSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btHSave.Click

        Dim sSQLins As String = ""
        Dim reftemp As String = ""
        Dim Val_status As Boolean = False

        Try

            If cbTranshipType.Text = "" Then
                MsgBox("กรุณาใส่ค่า Transhipment Type ก่อน Save ")
                cbTranshipType.Select()
                Exit Sub
            End If

            If cbIndicator.Text = "" Then
                MsgBox("กรุณาใส่ค่า Processing Indicator ก่อน Save ")
                cbIndicator.Select()
                Exit Sub
            End If

            ' Guarantee checks run only when a method is entered. Method A rejects an empty, E or
            ' O type, and method H rejects an empty, B or M type. Any other type, or any other
            ' method, passes these checks, so A with X is not blocked.
            If txGMethod.Text <> "" Then
                If txGMethod.Text = "A" Then
                    If txGType.Text = "" Then
                        MsgBox("Guarantee Method = A กรุณาใส่ค่า Guarantee Type = C, B หรือ M ก่อน Save Header ")
                        txGType.Select()
                        Exit Sub
                    ElseIf txGType.Text = "E" Then
                        MsgBox("Guarantee Method = A กรุณาใส่ค่า Guarantee Type = C, B หรือ M ก่อน Save Header ")
                        txGType.Select()
                        Exit Sub
                    ElseIf txGType.Text = "O" Then
                        MsgBox("Guarantee Method = A กรุณาใส่ค่า Guarantee Type = C, B หรือ M ก่อน Save Header ")
                        txGType.Select()
                        Exit Sub
                    End If
                ElseIf txGMethod.Text = "H" Then
                    If txGType.Text = "" Then
                        MsgBox("Guarantee Method = H กรุณาใส่ค่า Guarantee Type = C, E หรือ O ก่อน Save Header ")
                        txGType.Select()
                        Exit Sub
                    ElseIf txGType.Text = "B" Then
                        MsgBox("Guarantee Method = H กรุณาใส่ค่า Guarantee Type = C, E หรือ O ก่อน Save Header ")
                        txGType.Select()
                        Exit Sub
                    ElseIf txGType.Text = "M" Then
                        MsgBox("Guarantee Method = H กรุณาใส่ค่า Guarantee Type = C, E หรือ O ก่อน Save Header ")
                        txGType.Select()
                        Exit Sub
                    End If
                End If

                ' The bank account rule sits outside the A/H branches, so type E needs an account
                ' whenever any method is entered.
                If txGType.Text = "E" Then
                    If txAccount.Text = "" Then
                        MsgBox("Guarantee Type = E กรุณาใส่ค่า Guarantee Bank Account No ก่อน Save Header ")
                        txAccount.Select()
                        Exit Sub
                    End If
                End If
            End If


            ' A blank user ID is filled from profile_applicant. The loop keeps the value from the
            ' last row read, and if the table has no rows the field stays empty and the save stops
            ' here.
            If Trim(txUserId.Text) = "" Then
                SqlConn = Conn.OpenConnection("")
                Dim ssql As String = " Select * from profile_applicant"
                sSQLrec = Conn.SelectDataset(ssql, "profile_applicant", SqlConn)
                dt = sSQLrec.Tables("profile_applicant")
                For Each dr In dt.Rows
                    txUserId.Text = dr.Item("xml_user_id_appli").ToString
                Next
                Conn.CloseConnection(SqlConn)
                If txUserId.Text = "" Then
                    MsgBox("ไม่พบ XML User ID ใน Config Applicant กรุณาบันทึกก่อนทำการ Save Header ")
                    txUserId.Select()
                    Exit Sub
                End If
            End If

            ' A blank deposit becomes "0" so that the CDec conversion in the SQL text has a number
            ' to parse.
            If txDeposit.Text = "" Then
                txDeposit.Text = "0"
            End If


            ' These applicant values stay empty if the lookup below matches no row, and
            ' ApplicantCode is always written as an empty string.
            Dim Applicant_code As String = ""
            Dim AppName As String = ""
            Dim Lastname As String = ""

            Dim Applicantadd As String = ""
            Dim App_district As String = ""
            Dim App_province_TH As String = ""
            Dim App_supprovince As String = ""
            Dim Lastname_th As String = ""
            Dim App_postalcode As String = ""
            Dim AppCountry As String = ""
            Dim App_place As String = ""

            SqlConn = Conn.OpenConnection("")
            Dim ds1 As New DataSet
            Dim dt1 As New DataTable
            Dim ssql_app As String = ""
            ' With no broker tax number, applicant details come from the form's own profile, and
            ' with several rows the last one wins. Otherwise the broker/applicant pairing is
            ' matched on all four tax number and branch fields.
            If Trim(cbBrokerTaxno.Text) = "" Then
                ssql_app = " Select * from profile_applicant "
                ds1 = Conn.SelectDataset(ssql_app, "profile_applicant", SqlConn)
                dt1 = ds1.Tables("profile_applicant")
                For Each dr1 In dt1.Rows
                    Applicant_code = ""
                    AppName = dr1("ApplicantTaxno").ToString
                    App_place = dr1("ApplicantBranch").ToString
                    Lastname = dr1("ApplicantNameEN").ToString
                    Lastname_th = dr1("ApplicantNameTH").ToString
                    Applicantadd = dr1("ApplicantAddress").ToString
                    App_district = dr1("ApplicantDistrict").ToString
                    App_supprovince = dr1("ApplicantSubprovince").ToString
                    App_province_TH = dr1("ApplicantProvince").ToString
                    App_postalcode = dr1("ApplicantPostcode").ToString
                    AppCountry = dr1("ApplicantCountry").ToString
                Next
            Else

                ssql_app = " Select * from tblBroker_Applicant Where BrokerTaxno = '" & SqlEscape(cbBrokerTaxno.Text) & "' and BrokerBranch = '" & SqlEscape(txBrokerBranch.Text) & "' and ApplicantTaxno = '" & SqlEscape(cbApplicantTaxno.Text) & "' and ApplicantBranch = '" & SqlEscape(txApplicantBranch.Text) & "'"
                ds1 = Conn.SelectDataset(ssql_app, "tblBroker_Applicant", SqlConn)
                dt1 = ds1.Tables("tblBroker_Applicant")

                For Each dr1 In dt1.Rows
                    Applicant_code = ""
                    AppName = dr1("ApplicantTaxno").ToString
                    App_place = dr1("ApplicantBranch").ToString
                    Lastname = dr1("ApplicantNameEN").ToString
                    Lastname_th = dr1("ApplicantNameTH").ToString
                    Applicantadd = dr1("ApplicantAddress").ToString
                    App_district = dr1("ApplicantDistrict").ToString
                    App_supprovince = dr1("ApplicantSubprovince").ToString
                    App_province_TH = dr1("ApplicantProvince").ToString
                    App_postalcode = dr1("ApplicantPostcode").ToString
                    AppCountry = dr1("ApplicantCountry").ToString
                Next
            End If
            Conn.CloseConnection(SqlConn)


            ' An empty reference number means the header has never been saved, so the code
            ' inserts. Otherwise it updates the row with that reference number.
            If txRefno.Text = "" Then

                ' The reference number is generated before the insert, but txRefno is set and
                ' gen.UpdaterefnoApp is called only after the insert reports success. A failed
                ' insert therefore leaves the form in new-header mode.
                reftemp = gen.GenerateRefnoApp("TSHIP", "")
                SqlConn = Conn.OpenConnection("")


                sSQLins = "Insert INTO tship_edi(ReferenceNo,ProcessingIndicator,TranshipmentType,ApplicantTaxno,ApplicantBranch,ApplicantNameEN,ApplicantNameTH "
                sSQLins += ",ApplicantCode,ApplicantAddress,ApplicantDistrict,ApplicantSubprovince,ApplicantProvince,ApplicantPostcode,ApplicantCountry"
                sSQLins += ",BrokerTaxno,BrokerBranch,GuaranteeMethod,GuaranteeType,GuaranteeBankCode,GuaranteeBankBranch,GuaranteeBankAccount"
                sSQLins += ",TotalDepositAmt,TaxIncentivesID,BondedPort,SenderRegistrationID,active_status,last_user,last_update,JOBNO)values"
                sSQLins += "('" & SqlEscape(reftemp) & "','" & SqlEscape(cbIndicator.Text) & "','" & SqlEscape(cbTranshipType.Text) & "','" & SqlEscape(AppName) & "','" & SqlEscape(App_place) & "','" & SqlEscape(Lastname) & "','" & SqlEscape(Lastname_th) & "'"
                sSQLins += ",'" & SqlEscape(Applicant_code) & "','" & SqlEscape(Applicantadd) & "','" & SqlEscape(App_district) & "','" & SqlEscape(App_supprovince) & "','" & SqlEscape(App_province_TH) & "','" & SqlEscape(App_postalcode) & "','" & SqlEscape(AppCountry) & "'"
                sSQLins += ",'" & SqlEscape(cbBrokerTaxno.Text) & "','" & SqlEscape(txBrokerBranch.Text) & "','" & SqlEscape(txGMethod.Text) & "','" & SqlEscape(txGType.Text) & "','" & SqlEscape(txBankCode.Text) & "','" & SqlEscape(txGBankBranch.Text) & "','" & SqlEscape(txAccount.Text) & "'"
                ' Thousands separators are stripped before CDec, and the decimal is written with
                ' the invariant culture so the SQL gets a dot as separator: "1,234.50" becomes
                ' 1234.50. Text that CDec cannot parse throws and ends in the Catch. active_status
                ' starts as '1' and last_update uses the server clock.
                sSQLins += "," & CDec(Replace(txDeposit.Text, ",", "")).ToString(System.Globalization.CultureInfo.InvariantCulture) & ",'" & SqlEscape(txtaxincentive.Text) & "','" & SqlEscape(cbBonded.Text) & "','" & SqlEscape(txUserId.Text) & "','1','" & SqlEscape(sLoginUser) & "',getdate(),'" & SqlEscape(txJobno.Text) & "')"

                ' The insert branch shows a message only on success, and a false result falls
                ' through silently.
                Val_status = Conn.Update_Insert_Delete_Data(sSQLins, SqlConn)

                If Val_status = True Then
                    txRefno.Text = reftemp
                    gen.UpdaterefnoApp("TSHIP")
                    MsgBox("Save Header Completed To Reference No : " & reftemp)
                End If

            Else
                SqlConn = Conn.OpenConnection("")

                ' The update rewrites every header and applicant column but leaves active_status
                ' and last_user untouched, refreshing only last_update.
                sSQLins = "Update tship_edi Set ProcessingIndicator = '" & SqlEscape(cbIndicator.Text) & "',TranshipmentType = '" & SqlEscape(cbTranshipType.Text) & "',ApplicantTaxno = '" & SqlEscape(AppName) & "',ApplicantBranch = '" & SqlEscape(App_place) & "',ApplicantNameEN = '" & SqlEscape(Lastname) & "',ApplicantNameTH = '" & SqlEscape(Lastname_th) & "' "
                sSQLins += ",ApplicantCode = '" & SqlEscape(Applicant_code) & "',ApplicantAddress = '" & SqlEscape(Applicantadd) & "',ApplicantDistrict = '" & SqlEscape(App_district) & "',ApplicantSubprovince = '" & SqlEscape(App_supprovince) & "',ApplicantProvince = '" & SqlEscape(App_province_TH) & "',ApplicantPostcode = '" & SqlEscape(App_postalcode) & "',ApplicantCountry = '" & SqlEscape(AppCountry) & "'"
                sSQLins += ",BrokerTaxno = '" & SqlEscape(cbBrokerTaxno.Text) & "',BrokerBranch = '" & SqlEscape(txBrokerBranch.Text) & "',GuaranteeMethod = '" & SqlEscape(txGMethod.Text) & "',GuaranteeType = '" & SqlEscape(txGType.Text) & "',GuaranteeBankCode = '" & SqlEscape(txBankCode.Text) & "',GuaranteeBankBranch = '" & SqlEscape(txGBankBranch.Text) & "',GuaranteeBankAccount = '" & SqlEscape(txAccount.Text) & "'"
                sSQLins += ",TotalDepositAmt = " & CDec(Replace(txDeposit.Text, ",", "")).ToString(System.Globalization.CultureInfo.InvariantCulture) & ",TaxIncentivesID = '" & SqlEscape(txtaxincentive.Text) & "',BondedPort = '" & SqlEscape(cbBonded.Text) & "' ,SenderRegistrationID = '" & SqlEscape(txUserId.Text) & "',last_update = getdate(),JOBNO = '" & SqlEscape(txJobno.Text) & "' Where ReferenceNo = '" & SqlEscape(txRefno.Text) & "'"

                Val_status = Conn.Update_Insert_Delete_Data(sSQLins, SqlConn)

                If Val_status = True Then
                    MsgBox("Update Header Completed")
                Else
                    MsgBox("Save Header Failed")
                End If

            End If
            Conn.CloseConnection(SqlConn)

            ' Runs after either branch, whether or not the statement succeeded, with whatever
            ' reference number the form now holds.
            SetDataToUI(txRefno.Text)

        Catch ex As Exception
            ' Any exception from validation lookups, conversion or SQL ends here: the connection
            ' is closed and a generic failure message is shown, without the exception text.
            Conn.CloseConnection(SqlConn)
            MsgBox("Save Header Failed")
        End Try


    End Sub

    ''' <summary>
    ''' Clears header and detail controls and the item list, then reloads the applicant profile so
    ''' that the next save takes the insert path.
    ''' </summary>
    Private Sub btNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNew.Click
        emptyHeader()
        emptyDetail()
        lsDetail.Items.Clear()
        getApplicantProfile()

    End Sub

    ''' <summary>
    ''' ItemSelectionChanged fires on deselection as well as selection, so the detail panel is
    ''' reloaded from e.ItemIndex in both cases.
    ''' </summary>
    Private Sub lsDetail_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lsDetail.ItemSelectionChanged
        Dim _Item As String = ""
        Dim ssql As String = ""
        Dim cntPD As Integer
        Dim cntSD As Integer
        If lsDetail.Items.Count > 0 Then
            SqlConn = Conn.OpenConnection("")
            ' Column 1 of the list row holds the item number used as the key, and column 2
            ' supplies the status text shown below.
            _Item = lsDetail.Items(e.ItemIndex).SubItems(1).Text

            ssql = "Select * from tship_bl_edi where ReferenceNo = '" & SqlEscape(txRefno.Text) & "' and ItemNo = '" & SqlEscape(_Item) & "'"
            ds = Conn.SelectDataset(ssql, "SelBL", SqlConn)
            dt = ds.Tables("SelBL")

            ' The panel is cleared before the loop, so an item with no matching tship_bl_edi row
            ' leaves it blank.
            emptyDetail()
            For Each dr In dt.Rows
                ' These loop-local ds and dt hold the exchange-rate result, leaving the outer dt
                ' that the loop iterates unchanged.
                Dim ds As New DataSet
                Dim dt As New DataTable
                txItem.Text = dr.Item("ItemNo").ToString
                txProduct.Text = dr.Item("ProductCode").ToString
                txTariff.Text = dr.Item("TariffCode").ToString
                txTariffSeq.Text = dr.Item("TariffSequence").ToString
                txStatCode.Text = dr.Item("StatisticalCode").ToString
                txStatus.Text = lsDetail.Items(e.ItemIndex).SubItems(2).Text
                txtGoodsDescTH.Text = dr.Item("GoodsDescTH").ToString
                txGoodsDescEN.Text = dr.Item("GoodsDescEN").ToString

                cbCurr_Inv.Text = dr.Item("InvoiceCurrencyCode").ToString
                ' Takes only the most recent rate for the invoice currency by sorting StartDate
                ' descending. If no row exists, the loop below leaves txRate_Inv and txbase_Inv
                ' unwritten.
                Dim ssql_inv As String = " Select Top 1 * from tblExchangeRateIM Where CurrencyCountryCode = '" & SqlEscape(dr.Item("InvoiceCurrencyCode").ToString) & "' order by StartDate DESC"
                ' The connection is closed and reopened before the rate query, and the BL rows
                ' being looped over are already held in the outer DataTable.
                Conn.CloseConnection(SqlConn)
                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(ssql_inv, "Type", SqlConn)
                dt = ds.Tables("Type")
                For Each dr1 In dt.Rows
                    txRate_Inv.Text = dr1("BathCurrency").ToString
                    txbase_Inv.Text = dr1("BaseCurrency").ToString
                Next
                ' The "##,###.#0" format groups thousands and keeps two decimals, so 12345.5 shows
                ' as "12,345.50". An empty or non-numeric value throws in CDec and blanks the
                ' field.
                Try
                    txFOBForeign_Inv.Text = CDec(dr.Item("InvoiceValueForeign").ToString).ToString("##,###.#0")
                Catch ex As Exception
                    txFOBForeign_Inv.Text = ""
                End Try


                txRemark.Text = dr.Item("Remark").ToString

                ' The integers Conn.SelectData returns for tship_imp_edi and tship_permit_edi fill
                ' the two count boxes, keyed by the reference number and the item number just
                ' loaded into txItem.
                cntPD = Conn.SelectData("select * from tship_imp_edi Where ReferenceNo = '" & SqlEscape(txRefno.Text) & "' and ItemNo = '" & SqlEscape(txItem.Text) & "'", "cntPD", SqlConn)
                txPD_cnt.Text = cntPD.ToString
                cntSD = Conn.SelectData("select * from tship_permit_edi Where ReferenceNo = '" & SqlEscape(txRefno.Text) & "' and ItemNo = '" & SqlEscape(txItem.Text) & "'", "cntSD", SqlConn)
                txSD_cnt.Text = cntSD.ToString

            Next
            Conn.CloseConnection(SqlConn)
        End If

    End Sub
End Class
