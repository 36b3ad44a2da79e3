Imports System.Data.SqlClient


Partial Public Class frmTSHIP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies a whole reference to a newly generated number. It inserts the header, then the BL,
    ''' import and export rows, then the permit rows, and on success advances the number counter and
    ''' reloads the form with the copy. Each child table is copied with INSERT…SELECT against the
    ''' reference typed in txRefno, so only rows stored under that exact number are duplicated.
    ''' </summary>
    Private Sub btCopyRef_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCopyRef.Click
        ' Trim makes a box holding only spaces count as empty, so nothing is generated or opened
        ' before the check passes.
        If Trim(Me.txRefno.Text) = "" Then
            MsgBox("ยังไม่ได้เลือก Reference No ที่ทำการ Copy กรุณาเลือกก่อนทำรายการ")


            Exit Sub
        End If
        Dim sSQLCopyApp As String = ""
        Dim sSQLbl As String
        Dim sSQLimp As String
        Dim sSQLexp As String

        Dim sRef As String = ""
        Dim ck As Boolean = False
        Dim sNewRefno As String = ""
        Dim iLoop As Integer = 0

        ' The number is only generated here; UpdaterefnoApp at the end is the step that records it
        ' as used, and it is reached only after every insert has run without an exception.
        sNewRefno = gen.GenerateRefnoApp("TSHIP", "")
        SqlConn = Conn.OpenConnection("")
        Try
            ' A row already stored under the generated number means someone else took it in the
            ' meantime, so the copy stops before writing anything and closes the connection.
            Dim chkRef As String = "Select * From tship_edi where Referenceno = '" & sNewRefno & "'"
            Dim rows As Integer = 0
            rows = Conn.SelectData(chkRef, "chkRef", SqlConn)
            If rows > 0 Then
                MessageBox.Show("Reference ถูกใช้งานโดย ผู้ใช้ระบบท่่านอื่นแล้ว กรุณาบันทึกใหม่", "Warning!!!")
                Call Conn.CloseConnection(SqlConn)
                Exit Sub
            End If


            Dim cuspermission As String = ""
            Dim sSqlstr As String = " Select * from profile_applicant"
            sSQLrec = Conn.SelectDataset(sSqlstr, "profile_applicant", SqlConn)
            dt = sSQLrec.Tables("profile_applicant")
            ' Each row overwrites cuspermission, so the value from the last row returned wins:
            ' rows A then B give B. With no rows it stays an empty string and that is what gets
            ' stored.
            For Each dr In dt.Rows
                cuspermission = dr("xml_user_id_appli").ToString

            Next

            ' The header keeps every copied column from the source but replaces five of them.
            ' ReferenceNo gets the new number, SenderRegistrationID gets cuspermission,
            ' active_status gets '1', last_user gets the login user and last_update gets the
            ' server time.
            sSQLCopyApp = "Insert INTO tship_edi(ReferenceNo, ProcessingIndicator, TranshipmentType, ApplicantCode, ApplicantTaxno, ApplicantBranch, ApplicantNameEN, ApplicantNameTH, ApplicantAddress, ApplicantDistrict, ApplicantSubprovince, "
            sSQLCopyApp = sSQLCopyApp & "ApplicantProvince, ApplicantPostcode, ApplicantCountry, BrokerTaxno, BrokerBranch, GuaranteeMethod, GuaranteeType, GuaranteeBankCode, GuaranteeBankBranch, GuaranteeBankAccount, TotalDepositAmt, TaxIncentivesID, "
            sSQLCopyApp = sSQLCopyApp & "BondedPort, SenderRegistrationID, active_status, last_user, last_update, JOBNO) "

            sSQLCopyApp = sSQLCopyApp & "select '" & sNewRefno & "',ProcessingIndicator, TranshipmentType, ApplicantCode, ApplicantTaxno, ApplicantBranch, ApplicantNameEN, ApplicantNameTH, ApplicantAddress, ApplicantDistrict, ApplicantSubprovince, "
            sSQLCopyApp = sSQLCopyApp & "ApplicantProvince, ApplicantPostcode, ApplicantCountry, BrokerTaxno, BrokerBranch, GuaranteeMethod, GuaranteeType, GuaranteeBankCode, GuaranteeBankBranch, GuaranteeBankAccount, TotalDepositAmt, TaxIncentivesID, "
            ' Doubling single quotes keeps a value such as O'Neil inside its SQL literal instead
            ' of ending it early.
            sSQLCopyApp = sSQLCopyApp & "BondedPort, '" & Replace(cuspermission, "'", "''") & "','1','" & Replace(sLoginUser, "'", "''") & "', getdate(), JOBNO "
            sSQLCopyApp = sSQLCopyApp & " from tship_edi Where ReferenceNo = '" & Replace(Me.txRefno.Text, "'", "''") & "'"

            ck = Conn.Update_Insert_Delete_Data(sSQLCopyApp, SqlConn)
            ' A false result from the header insert goes to the Throw below, so the catch block
            ' runs its clean-up deletes.
            If ck = True Then
                sSQLbl = ""
                ' SqlConn is reassigned to a fresh connection before the child inserts, and every
                ' later statement, including the permit command, uses this one.
                SqlConn = Conn.OpenConnection("")
                ' Copied BL rows are reset to label_status 'N' and active_status '1' and stamped
                ' with the current user and time. Their other columns, arrivalDate included, come
                ' from the source unchanged.
                sSQLbl = "Insert INTO tship_bl_edi(ReferenceNo, ItemNo, TariffCode, TariffSequence, StatisticalCode, GoodsDescEN, GoodsDescTH, InvoiceValueForeign, InvoiceCurrencyCode, "
                sSQLbl = sSQLbl & "Remark, LastEntry, label_status, last_user, last_update, active_status, arrivalDate) "
                sSQLbl = sSQLbl & " Select '" & sNewRefno & "', ItemNo, TariffCode, TariffSequence, StatisticalCode, GoodsDescEN, GoodsDescTH, InvoiceValueForeign, InvoiceCurrencyCode, "
                sSQLbl = sSQLbl & "Remark, LastEntry, 'N', '" & Replace(sLoginUser, "'", "''") & "', getdate(), '1', arrivalDate "
                sSQLbl = sSQLbl & "from tship_bl_edi Where ReferenceNo = '" & Replace(Me.txRefno.Text, "'", "''") & "'"
                ck = Conn.Update_Insert_Delete_Data(sSQLbl, SqlConn)

                sSQLimp = ""
                ' The inserts are chained: import rows are copied only if the BL insert reported
                ' success, and export rows only if the import insert did. A false result skips the
                ' rest of the chain without raising an exception, so control still reaches the
                ' permit copy.
                If ck = True Then
                    sSQLimp = "Insert INTO tship_imp_edi(ReferenceNo, ItemNo, Seq, bl_no, mbl_no, ModeofTransport, VesselName, POD, ArrivalDate, ConsigneeCode, ConsineeName, ConsineeAddress, ConsineeDistrict, ConsineeSubprovince, ConsineeProvince, "
                    sSQLimp = sSQLimp & " ConsineePostcode, ConsineeTel, ConsineeCountry, ShippingMarks, Package, PackageUnit, NetWeight, NetWeightUnit, GrossWeight, GrossWeightUnit, Quantity, QuantityUnit, OriginCountry, ConsigmentCountry, POL, ShedNo, "
                    sSQLimp = sSQLimp & " LastEntry, ShipperCode, ShipperName, ShipperAddress, ShipperDistrict, ShipperSubprovince, ShipperProvince, ShipperPostcode, ShipperTel, ShipperCountry, bl_no_ex) "

                    sSQLimp = sSQLimp & " Select '" & sNewRefno & "',ItemNo, Seq, bl_no, mbl_no, ModeofTransport, VesselName, POD, ArrivalDate, ConsigneeCode, ConsineeName, ConsineeAddress, ConsineeDistrict, ConsineeSubprovince, ConsineeProvince, "
                    sSQLimp = sSQLimp & " ConsineePostcode, ConsineeTel, ConsineeCountry, ShippingMarks, Package, PackageUnit, NetWeight, NetWeightUnit, GrossWeight, GrossWeightUnit, Quantity, QuantityUnit, OriginCountry, ConsigmentCountry, POL, ShedNo, "
                    sSQLimp = sSQLimp & " LastEntry, ShipperCode, ShipperName, ShipperAddress, ShipperDistrict, ShipperSubprovince, ShipperProvince, ShipperPostcode, ShipperTel, ShipperCountry, bl_no_ex "
                    sSQLimp = sSQLimp & " from tship_imp_edi Where ReferenceNo = '" & Replace(Me.txRefno.Text, "'", "''") & "'"
                    ck = Conn.Update_Insert_Delete_Data(sSQLimp, SqlConn)
                    sSQLexp = ""
                    If ck = True Then
                        sSQLexp = "Insert INTO tship_exp_edi(ReferenceNo, ItemNo, Seq, bl_no, mbl_no, ModeofTransport, VesselName, Voyage, POL, DepartureDate, ShipperCode, ShipperName, ShipperAddress, ShipperDistrict, ShipperSubprovince, ShipperProvince, "
                        sSQLexp = sSQLexp & "ShipperPostcode, ShipperTel, ShipperCountry, Package, PackageUnit, NetWeight, NetWeightUnit, GrossWeight, GrossWeightUnit, Quantity, QuantityUnit, PurchaseCountry, DestinationCountry, ShedNo, LastEntry,bl_no_im) "
                        sSQLexp = sSQLexp & " Select '" & sNewRefno & "',ItemNo, Seq, bl_no, mbl_no, ModeofTransport, VesselName, Voyage, POL, DepartureDate, ShipperCode, ShipperName, ShipperAddress, ShipperDistrict, ShipperSubprovince, ShipperProvince, "
                        sSQLexp = sSQLexp & " ShipperPostcode, ShipperTel, ShipperCountry, Package, PackageUnit, NetWeight, NetWeightUnit, GrossWeight, GrossWeightUnit, Quantity, QuantityUnit, PurchaseCountry, DestinationCountry, ShedNo, LastEntry,bl_no_im "
                        sSQLexp = sSQLexp & " from tship_exp_edi Where referenceno = '" & Replace(Me.txRefno.Text, "'", "''") & "'"
                        ck = Conn.Update_Insert_Delete_Data(sSQLexp, SqlConn)

                    End If

                End If
                ' Unlike the other inserts, this one passes its values as parameters. It runs
                ' whenever the header insert succeeded, whatever the chained inserts returned, and
                ' an exception from ExecuteNonQuery goes to the catch block.
                Dim cmdPermit As New SqlCommand("Insert INTO tship_permit_edi(ReferenceNo, ItemNo, PermitNo, IssueDate, PermitIssueAuthority, LastEntry, last_user, last_update, active_status) " & _
                    "Select @NewRef, ItemNo, PermitNo, IssueDate, PermitIssueAuthority, LastEntry, @LastUser, getdate(), active_status from tship_permit_edi Where ReferenceNo = @OldRef", SqlConn)
                cmdPermit.Parameters.AddWithValue("@NewRef", sNewRefno)
                cmdPermit.Parameters.AddWithValue("@LastUser", sLoginUser)
                cmdPermit.Parameters.AddWithValue("@OldRef", Me.txRefno.Text)
                cmdPermit.ExecuteNonQuery()
                MsgBox("Copy Reference : " & Me.txRefno.Text & " To Reference : " & sNewRefno & " Completed")
                ' The counter is advanced only after the success message. Because of this
                ' ordering, an earlier exception leaves the number unrecorded.
                gen.UpdaterefnoApp("TSHIP")
                ' Both the form fields and the grid are reloaded from the new reference, so the
                ' user is now editing the copy rather than the source.
                SetDataToUI(sNewRefno)
                Set_DataGrid(sNewRefno)
                Call Conn.CloseConnection(SqlConn)
            Else
                Throw New Exception("Copy Reference Failed")
            End If
        Catch ex As Exception
            ' The clean-up deletes every row already written under the new number from the header,
            ' BL, import and export tables. It runs for the thrown "Copy Reference Failed" and for
            ' any database exception alike.
            Dim DELAPP As String = "Delete From tship_edi where referenceno = '" & sNewRefno & "' "
            Conn.Update_Insert_Delete_Data(DELAPP, SqlConn)
            Dim DELBL As String = "Delete From tship_bl_edi where referenceno = '" & sNewRefno & "' "
            Conn.Update_Insert_Delete_Data(DELBL, SqlConn)
            Dim DELimp As String = "Delete From tship_imp_edi where referenceno = '" & sNewRefno & "'"
            Conn.Update_Insert_Delete_Data(DELimp, SqlConn)
            Dim DELexp As String = "Delete From tship_exp_edi where referenceno = '" & sNewRefno & "'"
            Conn.Update_Insert_Delete_Data(DELexp, SqlConn)
            Call Conn.CloseConnection(SqlConn)
            MsgBox("Copy Reference : " & Me.txRefno.Text & " Failed ")


            Exit Sub
        End Try

    End Sub


    ''' <summary>
    ''' Keeps only the text before the first '|', so a picked entry like "ABC|some description"
    ''' becomes "ABC". Text without '|' is left as it is.
    ''' </summary>
    Private Sub txGType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txGType.Leave
        Dim sarr() As String
        Dim GoodType As String = ""

        If Me.txGType.Text <> "" Then
            sarr = Split(Me.txGType.Text, "|")
            txGType.Text = sarr(0)
        End If
    End Sub

    ''' <summary>
    ''' Repeats the Leave trimming. A second run does no harm because the text no longer contains
    ''' '|'.
    ''' </summary>
    Private Sub txGType_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txGType.LostFocus
        Dim sarr() As String
        Dim GoodType As String = ""

        If Me.txGType.Text <> "" Then
            sarr = Split(Me.txGType.Text, "|")
            txGType.Text = sarr(0)
        End If
    End Sub

    ''' <summary>
    ''' Exchanges data with the Master_Product dialog through shared fields. sPD is seeded with the
    ''' current product and sEntryToCus is set before the dialog opens, and the six fields are read
    ''' back after it closes.
    ''' </summary>
    Private Sub btPD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btPD.Click


        sPD = ""
        sTariff = ""
        sSeq = ""
        sStat = ""
        sGoods = ""
        sMark = ""
        sPD = txProduct.Text

        sEntryToCus = True
        Master_Product.ShowDialog()

        ' An empty sPD leaves the boxes untouched. Otherwise all six boxes are overwritten with
        ' whatever the shared fields hold at this point, empty strings included.
        If sPD = "" Then
        Else
            txProduct.Text = sPD
            txTariff.Text = sTariff
            txTariffSeq.Text = sSeq
            txStatCode.Text = sStat
            txGoodsDescEN.Text = sGoods
            txtGoodsDescTH.Text = sMark
        End If

        ' Clearing the shared fields again stops values picked here from showing up in the next
        ' caller that reads them.
        sPD = ""
        sTariff = ""
        sSeq = ""
        sStat = ""
        sGoods = ""
        sMark = ""



    End Sub

    ''' <summary>
    ''' The reference, item and indicator are handed to frmTshipXML through shared fields. After it
    ''' closes, the form and grid are reloaded using sReferenceNo as it stands at that moment.
    ''' </summary>
    Private Sub btImXML_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btImXML.Click
        sReferenceNo = txRefno.Text
        sItemNo = txItem.Text
        sMovement = cbIndicator.Text

        frmTshipXML.ShowDialog()
        SetDataToUI(sReferenceNo)
        Set_DataGrid(sReferenceNo)

    End Sub


    ''' <summary>
    ''' Formats the amount with grouping and two decimals, for example 1234.5 becomes "1,234.50".
    ''' Because the integer part uses only '#', 0.5 becomes ".50". Text that CDec cannot convert
    ''' raises an exception that is swallowed, so the box keeps what the user typed.
    ''' </summary>
    Private Sub txFOBForeign_Inv_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txFOBForeign_Inv.Leave
        If txFOBForeign_Inv.Text = "" Then

        Else
            Try
                txFOBForeign_Inv.Text = CDec(txFOBForeign_Inv.Text).ToString("##,###.#0")
            Catch ex As Exception

            End Try

        End If


    End Sub

    ''' <summary>
    ''' Runs the same formatting as Leave. Reformatting "1,234.50" is expected to yield the same
    ''' text, because CDec reads the grouping separators back under the current culture.
    ''' </summary>
    Private Sub txFOBForeign_Inv_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txFOBForeign_Inv.LostFocus
        If txFOBForeign_Inv.Text = "" Then

        Else
            Try
                txFOBForeign_Inv.Text = CDec(txFOBForeign_Inv.Text).ToString("##,###.#0")
            Catch ex As Exception

            End Try
        End If

    End Sub

End Class
