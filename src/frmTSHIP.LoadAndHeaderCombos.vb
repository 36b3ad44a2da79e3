' Loads a transhipment declaration into this form and keeps its header controls consistent while
' they are edited. SetDataToUI fills the header from the tship_edi row for a reference, and
' Set_DataGrid lists that reference's active detail lines in lsDetail. emptyHeader and emptyDetail
' reset the two halves of the form. The permit buttons pass the current reference, item and
' indicator to a modal dialog through the shared fields sReferenceNo, sItemNo and sMovement, then
' re-count that item's rows. The combo handlers reduce "code | name" entries to the code and keep
' transhipment type and processing indicator paired: type 1 goes with 28 and locks the invoice,
' tariff and product inputs, while types 2 and 3 go with 24 and unlock them.
Imports System.Data
Imports System.Data.SqlClient
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Windows.Forms
Imports System.Security.Cryptography
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Partial Public Class frmTSHIP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each query opens its own connection through the shared SqlConn field and closes it straight
    ''' after reading. Any exception closes SqlConn and shows the message, which can leave the
    ''' header partly filled.
    ''' </summary>
    Private Sub SetDataToUI(ByVal refNo As String)
        Try
            SqlConn = Conn.OpenConnection("")
            ' Quotes are doubled so a value stays inside the SQL literal, e.g. refNo A'1 is sent
            ' as 'A''1'.
            Dim SqlStr As String = "Select * From tship_edi where ReferenceNo = '" & Replace(refNo, "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(SqlStr, "tship_edi", SqlConn)
            dt = sSQLrec.Tables("tship_edi")
            Conn.CloseConnection(SqlConn)
            Dim Sql As String

            ' Every control is overwritten once per header row, so with several rows the last one
            ' wins. With no row the controls keep whatever they held before.
            For Each dr In dt.Rows

                txRefno.Text = refNo
                txDECNo.Text = dr("tship_dec_no").ToString


                cbTranshipType.Text = dr("TranshipmentType").ToString
                ' Only type "1" locks the invoice, tariff and product inputs. Any other stored
                ' value, including empty, unlocks them.
                If Trim(cbTranshipType.Text) = "1" Then
                    cbCurr_Inv.Enabled = False
                    txFOBForeign_Inv.Enabled = False
                    txTariff.Enabled = False
                    bttariff.Enabled = False
                    txTariffSeq.Enabled = False
                    txStatCode.Enabled = False
                    btSeq.Enabled = False
                    btPD.Enabled = False
                    txProduct.Enabled = False
                Else
                    cbCurr_Inv.Enabled = True
                    txFOBForeign_Inv.Enabled = True
                    txTariff.Enabled = True
                    bttariff.Enabled = True
                    txTariffSeq.Enabled = True
                    txStatCode.Enabled = True
                    btSeq.Enabled = True
                    btPD.Enabled = True
                    txProduct.Enabled = True
                End If
                cbIndicator.Text = dr("ProcessingIndicator").ToString

                cbBonded.Text = dr("BondedPort").ToString
                txtaxincentive.Text = dr("TaxIncentivesID").ToString

                ' Text and SelectedValue are both set, so a list already bound by the drop-down
                ' handler selects the matching tax number as well as showing it.
                cbApplicantTaxno.Text = dr("ApplicantTaxno").ToString
                cbApplicantTaxno.SelectedValue = dr("ApplicantTaxno").ToString
                txApplicantName.Text = dr("ApplicantNameEN").ToString
                txApplicantBranch.Text = dr("ApplicantBranch").ToString


                cbBrokerTaxno.Text = dr("BrokerTaxno").ToString
                ' The broker name is cleared first, so it stays empty unless the lookup below
                ' assigns it.
                txBrokerName.Text = ""
                txBrokerBranch.Text = dr("BrokerBranch").ToString
                ' A blank or whitespace-only branch is shown as "000000".
                If Trim(txBrokerBranch.Text) = "" Then txBrokerBranch.Text = "000000"

                ' These locals shadow the form-level ds and dt for the rest of the loop body. The
                ' lookups below therefore never replace the table the outer For Each is walking.
                Dim ds As New DataSet
                Dim dt As New DataTable
                Sql = " Select * from profile_applicant "
                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(Sql, "profile_applicant", SqlConn)
                dt = ds.Tables("profile_applicant")
                Conn.CloseConnection(SqlConn)

                ' Every profile_applicant row is read, and each assignment overwrites the last, so
                ' the BrokerName kept is the one from the last row returned. Nothing is assigned
                ' when no broker tax number was loaded.
                For Each drx In dt.Rows
                    If cbBrokerTaxno.Text <> "" Then
                        txBrokerName.Text = drx("BrokerName").ToString
                    End If
                Next

                ' The applicant combo can be edited only while a broker tax number is present.
                If Trim(cbBrokerTaxno.Text) = "" Then
                    cbApplicantTaxno.Enabled = False
                Else
                    cbApplicantTaxno.Enabled = True
                End If

                txGMethod.Text = dr("GuaranteeMethod").ToString
                txGType.Text = dr("GuaranteeType").ToString

                txAccount.Text = dr("GuaranteeBankAccount").ToString
                txBankCode.Text = dr("GuaranteeBankCode").ToString

                ' The bank name is looked up by both account number and bank code. No match leaves
                ' it empty, and several matches keep the last one.
                txBank.Text = ""
                txGBankBranch.Text = dr("GuaranteeBankBranch").ToString

                Sql = " Select * from tblBank where BankAccountNumber = '" & Replace(dr("GuaranteeBankAccount").ToString, "'", "''") & "' and BankCode = '" & Replace(dr("GuaranteeBankCode").ToString, "'", "''") & "'"
                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(Sql, "tblBank", SqlConn)
                dt = ds.Tables("tblBank")
                Conn.CloseConnection(SqlConn)

                For Each drx In dt.Rows
                    txBank.Text = drx("BankName").ToString
                Next

                ' An amount left NULL (Read XML, Import MMAN) shows empty. The "##,###.00" format
                ' gives 1234567.5 as "1,234,567.50" and 0.5 as ".50", since # drops the leading
                ' zero.
                txDeposit.Text = If(IsDBNull(dr("TotalDepositAmt")), "", CType(dr("TotalDepositAmt").ToString, Decimal).ToString("##,###.00"))
                txUserId.Text = dr("SenderRegistrationID").ToString
                txJobno.Text = dr("JOBNO").ToString
            Next

            ' This query runs against tship_bl_edi for all statuses and leaves sSQLrec and the
            ' form-level dt holding those rows, replacing the header table.
            SqlConn = Conn.OpenConnection("")
            Dim SqlStr_D As String = "Select * From tship_bl_edi where ReferenceNo = '" & Replace(refNo, "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(SqlStr_D, "tship_bl_edi", SqlConn)
            dt = sSQLrec.Tables("tship_bl_edi")

            For Each dr In dt.Rows
            Next

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MessageBox.Show(ex.Message, "Warning!!")
        End Try

    End Sub

    ''' <summary>
    ''' Fills lsDetail with one row per active line, ordered numerically by ItemNo, then clears the
    ''' detail editor so no earlier item stays in it.
    ''' </summary>
    Private Sub Set_DataGrid(ByVal refNo As String)
        Try
            SqlConn = Conn.OpenConnection("")
            Dim ItemNo As String = ""
            Dim ProductCode As String = ""
            Dim TariffCode As String = ""
            Dim TariffSequence As String = ""
            Dim StatisticalCode As String = ""
            Dim goodsDesc As String = ""
            Dim goodsDescTH As String = ""
            Dim status As String = ""
            Dim SQLCommand As String
            ' Only active lines are loaded. The CAST sorts ItemNo numerically, so "10" follows
            ' "9". A non-numeric ItemNo makes the query fail, and the Catch below then clears the
            ' list and the detail editor.
            SQLCommand = "Select * From tship_bl_edi where ReferenceNo = '" & Replace(refNo, "'", "''") & "' and active_status = '1' order by CAST(ItemNo AS int)"

            sSQLrec = Conn.SelectDataset(SQLCommand, "tship_bl_edi", SqlConn)
            dt = sSQLrec.Tables("tship_bl_edi")
            ' Cleared here after the query succeeds. The Catch clears it on failure.
            lsDetail.Items.Clear()
            ' tb becomes True when any line has status A, E, R, C, S or U. In that case the
            ' declaration number is made read-only. Example: lines with statuses N and N leave it
            ' editable, while N and S lock it. Codes not listed here are shown as stored and do
            ' not set tb.
            Dim tb As Boolean = False
            Dim l_item As Integer = 0
            For Each dr In dt.Rows
                l_item = l_item + 1
                ItemNo = dr("ItemNo").ToString
                status = dr("label_status").ToString

                TariffCode = dr("TariffCode").ToString
                ProductCode = dr("ProductCode").ToString
                TariffSequence = dr("TariffSequence").ToString
                StatisticalCode = dr("StatisticalCode").ToString
                goodsDesc = dr("GoodsDescEN").ToString
                goodsDescTH = dr("GoodsDescTH").ToString

                If status = "A" Then
                    status = "Accept"
                    tb = True
                ElseIf status = "E" Then
                    status = "Error"
                    tb = True
                ElseIf status = "R" Then
                    status = "Resend"
                    tb = True
                ElseIf status = "N" Then
                    status = "New"

                ElseIf status = "C" Then
                    status = "Cancel"
                    tb = True
                ElseIf status = "S" Then
                    status = "Send"
                    tb = True
                ElseIf status = "U" Then
                    ' Status "U" is shown as the text "0309", not as a word.
                    status = "0309"
                    tb = True
                End If

                ' Column order is a blank first column, ItemNo, status text, tariff code, tariff
                ' sequence, statistical code, English description, Thai description and product
                ' code. AnyData and wItem are form-level fields reused for each row.
                AnyData = {"", ItemNo, status, TariffCode, TariffSequence, StatisticalCode, goodsDesc, goodsDescTH, ProductCode}
                wItem = New ListViewItem(AnyData)
                Me.lsDetail.Items.Add(wItem)
            Next
            If tb = True Then
                txDECNo.ReadOnly = True
            Else
                txDECNo.ReadOnly = False
            End If

            Conn.CloseConnection(SqlConn)

            emptyDetail()
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            lsDetail.Items.Clear()
            emptyDetail()
            MessageBox.Show(ex.Message, "Warning!!")
        End Try
    End Sub

    ''' <summary>
    ''' Clears every header field and locks the invoice, tariff and product inputs, the same state
    ''' SetDataToUI gives type "1". The enabled state of cbBonded and txtaxincentive is left as it
    ''' was.
    ''' </summary>
    Private Sub emptyHeader()
        txRefno.Text = ""
        txDECNo.Text = ""
        txUserId.Text = ""
        cbTranshipType.Text = ""
        cbIndicator.Text = ""
        cbBonded.Text = ""
        txtaxincentive.Text = ""
        cbApplicantTaxno.Text = ""
        txApplicantName.Text = ""
        txApplicantBranch.Text = ""
        cbBrokerTaxno.Text = ""
        txBrokerName.Text = ""
        txBrokerBranch.Text = ""
        txGMethod.Text = ""
        txGType.Text = ""
        txAccount.Text = ""
        txBankCode.Text = ""
        txBank.Text = ""
        txGBankBranch.Text = ""
        txDeposit.Text = ""
        txJobno.Text = ""

        cbCurr_Inv.Enabled = False
        txFOBForeign_Inv.Enabled = False
        txTariff.Enabled = False
        bttariff.Enabled = False
        txTariffSeq.Enabled = False
        txStatCode.Enabled = False
        btSeq.Enabled = False
        btPD.Enabled = False
        txProduct.Enabled = False
    End Sub

    ''' <summary>
    ''' Clears the detail editor, including both count boxes, without changing which inputs are
    ''' enabled.
    ''' </summary>
    Private Sub emptyDetail()
        txItem.Text = ""
        txTariff.Text = ""
        txTariffSeq.Text = ""
        txStatCode.Text = ""
        txStatus.Text = ""
        txtGoodsDescTH.Text = ""
        txGoodsDescEN.Text = ""
        cbCurr_Inv.Text = ""
        txRate_Inv.Text = ""
        txbase_Inv.Text = ""
        txFOBForeign_Inv.Text = ""
        txRemark.Text = ""
        txProduct.Text = ""
        txPD_cnt.Text = ""
        txSD_cnt.Text = ""

    End Sub

    ''' <summary>
    ''' Needs both a saved reference and a chosen item, and shows a message instead of opening the
    ''' dialog when either is empty. The values reach frmPermitDetail only through the shared fields
    ''' set before ShowDialog.
    ''' </summary>
    Private Sub btSource_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSource.Click
        Dim cntPD As Integer
        Dim cntSD As Integer
        If txRefno.Text = "" Then
            MsgBox("ยังไม่ได้ทำการบันทึก Reference Header กรุณาบันทึกก่อน")
        ElseIf txItem.Text = "" Then

            MsgBox("ยังไม่ได้ทำการบันทึก หรือ เลือก Item ในส่วน Detail ")
        Else

            sReferenceNo = txRefno.Text
            sItemNo = txItem.Text
            sMovement = cbIndicator.Text

            My.Forms.frmPermitDetail.ShowDialog()

            ' The counts are re-read after the modal dialog closes, so changes made in it show in
            ' txPD_cnt and txSD_cnt. The value Conn.SelectData returns is displayed as the count
            ' for this reference and item.
            cntPD = Conn.SelectData("select * from tship_imp_edi Where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "' and ItemNo = '" & Replace(txItem.Text, "'", "''") & "'", "cntPD", SqlConn)
            txPD_cnt.Text = cntPD.ToString

            cntSD = Conn.SelectData("select * from tship_permit_edi Where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "' and ItemNo = '" & Replace(txItem.Text, "'", "''") & "'", "cntSD", SqlConn)
            txSD_cnt.Text = cntSD.ToString

        End If
    End Sub

    ''' <summary>
    ''' Uses the same checks, shared fields and recount as btSource_Click, but opens frmDetailItem.
    ''' </summary>
    Private Sub btFDA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFDA.Click
        Dim cntPD As Integer
        Dim cntSD As Integer
        If txRefno.Text = "" Then
            MsgBox("ยังไม่ได้ทำการบันทึก Reference Header กรุณาบันทึกก่อน")
        ElseIf txItem.Text = "" Then

            MsgBox("ยังไม่ได้ทำการบันทึก หรือ เลือก Item ในส่วน Detail ")
        Else

            sReferenceNo = txRefno.Text
            sItemNo = txItem.Text
            sMovement = cbIndicator.Text

            My.Forms.frmDetailItem.ShowDialog()

            cntPD = Conn.SelectData("select * from tship_imp_edi Where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "' and ItemNo = '" & Replace(txItem.Text, "'", "''") & "'", "cntPD", SqlConn)
            txPD_cnt.Text = cntPD.ToString

            cntSD = Conn.SelectData("select * from tship_permit_edi Where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "' and ItemNo = '" & Replace(txItem.Text, "'", "''") & "'", "cntSD", SqlConn)
            txSD_cnt.Text = cntSD.ToString

        End If
    End Sub

    ''' <summary>
    ''' An empty combo just loads every lodgement as "code | name" with the code as value. Otherwise
    ''' SetCursorDDL looks up the entry for the typed code before the list is reloaded, and that
    ''' entry is searched for afterwards.
    ''' </summary>
    Private Sub cbBonded_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbBonded.DropDown
        Dim SqlStr As String = ""
        Dim sData As String
        Dim cursorPos As Integer

        If cbBonded.Text = "" Then
            SqlStr = " Select lodgement_code+' | '+lodgement_name as Show,lodgement_code  from port_lodgement "
            Set_Dropdown(SqlStr, "port_lodgement", cbBonded, "Show", "lodgement_code")
        Else
            SqlStr = " Select lodgement_code+' | '+lodgement_name  as Show,lodgement_code  from port_lodgement "
            sData = ""

            sData = SetCursorDDL(SqlStr, "shed", " Where lodgement_code = '" & Replace(cbBonded.Text, "'", "''") & "'")
            Set_Dropdown(SqlStr, "port_lodgement", cbBonded, "Show", "lodgement_code")
            ' With more than two items the exact search starts after index 1. Only a result above
            ' 0 is selected, so a match at index 0 is never selected here.
            cursorPos = cbBonded.FindStringExact(sData, If(cbBonded.Items.Count > 2, 1, -1))
            If cursorPos > 0 Then cbBonded.SelectedIndex = cursorPos
        End If
    End Sub

    ''' <summary>
    ''' Key handling is passed to DDLshowlist, the same helper cbApplicantTaxno uses.
    ''' </summary>
    Private Sub cbBonded_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbBonded.KeyDown
        DDLshowlist(cbBonded, e)
    End Sub

    ''' <summary>
    ''' The part before the first "|" is taken as the code, e.g. "P01 | Name" gives "P01 ". The list
    ''' is then narrowed to that code before ValidateShed checks the combo text. If the check fails,
    ''' a warning is shown, the combo is cleared and SelectAgain is called.
    ''' </summary>
    Private Sub cbBonded_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbBonded.Leave
        Dim Str As String = ""
        Dim strArr() As String
        If cbBonded.Text <> "" Then
            strArr = Split(cbBonded.Text, "|")
            Str = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(strArr(0), "'", "''") & "'"
            Set_Dropdown2(Str, "port_lodgement", cbBonded, "lodgement_code")

            If (ValidateShed(cbBonded.Text)) Then

            Else
                MessageBox.Show("ไม่พบ Shed No นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
                cbBonded.Text = ""
                SelectAgain(cbBonded)
            End If
        Else

        End If
    End Sub

    ''' <summary>
    ''' Narrows the list to the typed code the same way as Leave but does not validate. Both
    ''' handlers run when focus leaves, so the code is reduced whichever fires.
    ''' </summary>
    Private Sub cbBonded_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbBonded.LostFocus
        Dim Str As String = ""
        Dim strArr() As String
        If cbBonded.Text <> "" Then
            strArr = Split(cbBonded.Text, "|")
            Str = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(strArr(0), "'", "''") & "'"
            Set_Dropdown2(Str, "port_lodgement", cbBonded, "lodgement_code")
        End If
    End Sub

    ''' <summary>
    ''' Only the code before "|" is kept. Indicator 28 locks the invoice, tariff and product inputs
    ''' and 24 unlocks them, and any other code changes nothing. The transhipment type is filled,
    ''' with 1 for 28 or 2 for 24, only when it is empty, so an existing type is kept even if it
    ''' does not match.
    ''' </summary>
    Private Sub cbIndicator_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbIndicator.Leave
        Dim strArr() As String
        If cbIndicator.Text <> "" Then
            strArr = Split(cbIndicator.Text, "|")
            cbIndicator.Text = strArr(0)
            If Trim(cbIndicator.Text) = "28" Then
                If cbTranshipType.Text = "" Then
                    cbTranshipType.Text = "1"
                End If
                cbCurr_Inv.Enabled = False
                txFOBForeign_Inv.Enabled = False
                txProduct.Enabled = False
                btPD.Enabled = False
                txTariff.Enabled = False
                bttariff.Enabled = False
                txTariffSeq.Enabled = False
                txStatCode.Enabled = False
                btSeq.Enabled = False
            ElseIf Trim(cbIndicator.Text) = "24" Then
                If cbTranshipType.Text = "" Then
                    cbTranshipType.Text = "2"
                End If

                cbCurr_Inv.Enabled = True
                txFOBForeign_Inv.Enabled = True
                txTariff.Enabled = True
                txProduct.Enabled = True
                btPD.Enabled = True
                bttariff.Enabled = True
                txTariffSeq.Enabled = True
                txStatCode.Enabled = True
                btSeq.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the same rules as cbIndicator_Leave, so running both on one focus change gives the
    ''' same final state.
    ''' </summary>
    Private Sub cbIndicator_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbIndicator.LostFocus
        Dim strArr() As String
        If cbIndicator.Text <> "" Then
            strArr = Split(cbIndicator.Text, "|")
            cbIndicator.Text = strArr(0)

            If Trim(cbIndicator.Text) = "24" Then
                If cbTranshipType.Text = "" Then
                    cbTranshipType.Text = "2"
                End If

                cbCurr_Inv.Enabled = True
                txFOBForeign_Inv.Enabled = True
                txProduct.Enabled = True
                btPD.Enabled = True
                txTariff.Enabled = True
                bttariff.Enabled = True
                txTariffSeq.Enabled = True
                txStatCode.Enabled = True
                btSeq.Enabled = True
            ElseIf Trim(cbIndicator.Text) = "28" Then
                If cbTranshipType.Text = "" Then
                    cbTranshipType.Text = "1"
                End If

                cbCurr_Inv.Enabled = False
                txFOBForeign_Inv.Enabled = False
                txProduct.Enabled = False
                btPD.Enabled = False
                txTariff.Enabled = False
                bttariff.Enabled = False
                txTariffSeq.Enabled = False
                txStatCode.Enabled = False
                btSeq.Enabled = False

            End If

        End If
    End Sub

    ''' <summary>
    ''' Unlike the indicator handlers, this overwrites the indicator every time. Type 1 sets 28 and
    ''' locks the invoice, tariff and product inputs, and 2 or 3 sets 24 and unlocks them. Types 1,
    ''' 2 and 3 also disable the bonded port and tax incentive, while 4 enables just those two and
    ''' leaves the indicator and the other inputs as they were.
    ''' </summary>
    Private Sub cbTranshipType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTranshipType.Leave
        Dim strArr() As String
        If cbTranshipType.Text <> "" Then
            strArr = Split(cbTranshipType.Text, "|")
            cbTranshipType.Text = strArr(0)

            If Trim(cbTranshipType.Text) = "1" Then
                cbIndicator.Text = "28"
                cbCurr_Inv.Enabled = False
                txFOBForeign_Inv.Enabled = False
                txProduct.Enabled = False
                btPD.Enabled = False
                txTariff.Enabled = False
                bttariff.Enabled = False
                txTariffSeq.Enabled = False
                txStatCode.Enabled = False
                btSeq.Enabled = False
                cbBonded.Enabled = False
                txtaxincentive.Enabled = False

            ElseIf Trim(cbTranshipType.Text) = "2" Or Trim(cbTranshipType.Text) = "3" Then
                cbIndicator.Text = "24"
                cbCurr_Inv.Enabled = True
                txFOBForeign_Inv.Enabled = True
                txProduct.Enabled = True
                btPD.Enabled = True
                txTariff.Enabled = True
                bttariff.Enabled = True
                txTariffSeq.Enabled = True
                txStatCode.Enabled = True
                btSeq.Enabled = True
                cbBonded.Enabled = False
                txtaxincentive.Enabled = False
            ElseIf Trim(cbTranshipType.Text) = "4" Then
                cbBonded.Enabled = True
                txtaxincentive.Enabled = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' Repeats the type-to-indicator pairing of cbTranshipType_Leave but never touches cbBonded or
    ''' txtaxincentive, and does nothing for type 4.
    ''' </summary>
    Private Sub cbTranshipType_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTranshipType.LostFocus
        Dim strArr() As String
        If cbTranshipType.Text <> "" Then
            strArr = Split(cbTranshipType.Text, "|")
            cbTranshipType.Text = strArr(0)

            If Trim(cbTranshipType.Text = "1") Then
                cbIndicator.Text = "28"
                cbCurr_Inv.Enabled = False
                txFOBForeign_Inv.Enabled = False
                txProduct.Enabled = False
                btPD.Enabled = False
                txTariff.Enabled = False
                bttariff.Enabled = False
                txTariffSeq.Enabled = False
                txStatCode.Enabled = False
                btSeq.Enabled = False

            ElseIf Trim(cbTranshipType.Text = "2") Or Trim(cbTranshipType.Text) = "3" Then
                cbIndicator.Text = "24"
                cbCurr_Inv.Enabled = True
                txFOBForeign_Inv.Enabled = True
                txProduct.Enabled = True
                btPD.Enabled = True
                txTariff.Enabled = True
                bttariff.Enabled = True
                txTariffSeq.Enabled = True
                txStatCode.Enabled = True
                btSeq.Enabled = True

            End If
        End If

    End Sub

    ''' <summary>
    ''' The list shows applicant names with the tax number as value, and rows with a null or empty
    ''' tax number are left out. When text is present, SetCursorDDL finds the name for that tax
    ''' number and it is reselected after reloading, using the same index rule as cbBonded. Any
    ''' error is ignored and the list stays as it was.
    ''' </summary>
    Private Sub cbApplicantTaxno_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbApplicantTaxno.DropDown
        Dim SqlStr As String = ""
        Dim sData As String
        Dim cursorPos As Integer

        If cbApplicantTaxno.Text = "" Then
            SqlStr = " Select ApplicantNameEN as Show,ApplicantTaxno  from tblBroker_Applicant where ApplicantTaxno is not null and ApplicantTaxno <> '' "
            Set_Dropdown(SqlStr, "customer", cbApplicantTaxno, "Show", "ApplicantTaxno")
        Else
            Try
                SqlStr = " Select ApplicantNameEN as Show,ApplicantTaxno  from tblBroker_Applicant where ApplicantTaxno is not null and ApplicantTaxno <> '' "
                sData = ""
                sData = SetCursorDDL(SqlStr, "customer_", " and ApplicantTaxno = '" & Replace(cbApplicantTaxno.Text, "'", "''") & "'")
                Set_Dropdown(SqlStr, "customer", cbApplicantTaxno, "Show", "ApplicantTaxno")
                cursorPos = cbApplicantTaxno.FindStringExact(sData, If(cbApplicantTaxno.Items.Count > 2, 1, -1))
                If cursorPos > 0 Then cbApplicantTaxno.SelectedIndex = cursorPos
            Catch ex As Exception

            End Try
        End If

    End Sub

    Private Sub cbApplicantTaxno_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbApplicantTaxno.KeyDown
        DDLshowlist(cbApplicantTaxno, e)
    End Sub

    ''' <summary>
    ''' With a selected value, the list is narrowed to that tax number through Set_Dropdown2.
    ''' Without one nothing is narrowed, and errors are ignored. Clearing the combo also clears the
    ''' applicant name and branch.
    ''' </summary>
    Private Sub cbApplicantTaxno_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbApplicantTaxno.LostFocus
        Dim SqlStr As String = ""
        If cbApplicantTaxno.Text <> "" Then
            Try
                If IsDBNull(cbApplicantTaxno.SelectedValue) Or cbApplicantTaxno.SelectedValue.ToString = vbNullString Then
                Else
                    SqlStr = " Select ApplicantTaxno from tblBroker_Applicant where ApplicantTaxno = '" & Replace(cbApplicantTaxno.SelectedValue.ToString, "'", "''") & "'"
                    Set_Dropdown2(SqlStr, "customer", cbApplicantTaxno, "ApplicantTaxno")
                End If
            Catch ex As Exception

            End Try
        Else
            txApplicantName.Text = ""
            txApplicantBranch.Text = ""
        End If

    End Sub

End Class
