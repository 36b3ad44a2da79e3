' Loads one transhipment record, chosen by reference number, into the form's header and detail
' controls, lists its bill-of-lading declarations, and drives the broker tax number and car type
' combo boxes. Edit and Import put a reference in the shared sReferenceNo; SetDataToUI then fills
' the controls and Set_DataGrid fills lsDetail, and selecting a row there lists import/export bill
' pairs in lsSubdet. The methods share form-level SqlConn, ds, dt, dr, sSQLrec, AnyData and wItem,
' and SqlConn is closed and reopened around each select. Every value put into SQL text is a quoted
' literal with its single quotes doubled.
Imports System.DateTime
Imports System.Data
Imports System.DBNull
Imports System.Data.SqlClient
Imports System.Exception
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Partial Public Class frmTranContainer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reloads the detail area for the row at e.ItemIndex. The list raises this event for
    ''' deselection as well as selection, so the same row can be reloaded twice. Subitem 1 is the
    ''' declaration number and subitem 3 the status label, the column order Set_DataGrid builds.
    ''' </summary>
    Private Sub lsDetail_ItemSelectionChanged(sender As System.Object, e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lsDetail.ItemSelectionChanged
        Dim sDecNo As String = ""
        Dim sSQL As String = ""
        Dim Tbno As String
        If lsDetail.Items.Count > 0 Then
            SqlConn = Conn.OpenConnection("")
            sDecNo = lsDetail.Items(e.ItemIndex).SubItems(1).Text
            ' Doubling each single quote keeps a value such as O'Neil inside its SQL literal, so
            ' the text becomes 'O''Neil'.
            sSQL = "Select * from tgds_bl_edi where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "' and tship_dec_no = '" & Replace(sDecNo, "'", "''") & "'"
            ds = Conn.SelectDataset(sSQL, "SelBL", SqlConn)
            dt = ds.Tables("SelBL")
            ' Runs before the loop, so whatever the loop writes into the detail fields stays in
            ' them afterwards.
            emtryDetail()
            ' Each matching row overwrites the same text boxes and clears lsSubdet again, so with
            ' several rows only the last row's values remain shown.
            For Each dr In dt.Rows
                Dim expSQL As String = ""
                Dim wConnDB As DataSet
                Dim wTable As DataTable
                Dim Bl_im As String
                Dim bl_ex As String
                wConnDB = New DataSet
                wTable = New DataTable
                ' Both boxes start with the loaded declaration number; txTranDecNo_old keeps it
                ' even if txTranDecNo is edited.
                txTranDecNo_old.Text = dr("tship_dec_no").ToString
                txTranDecNo.Text = dr("tship_dec_no").ToString
                txNoBl.Text = dr("noBL").ToString
                txStatus.Text = lsDetail.Items(e.ItemIndex).SubItems(3).Text
                Bl_im = ""
                bl_ex = ""
                'Display item line
                expSQL = " Select * from tgds_imp_edi Where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "' and tship_dec_no = '" & Replace(txTranDecNo.Text, "'", "''") & "' order by tship_dec_no DESC"
                Tbno = "Type"
                ' The connection from the previous select is closed before a new one is opened for
                ' this query.
                Conn.CloseConnection(SqlConn)
                SqlConn = Conn.OpenConnection("")
                wConnDB = Conn.SelectDataset(expSQL, Tbno, SqlConn)
                wTable = wConnDB.Tables(Tbno)
                lsSubdet.Items.Clear()
                ' Each import bill row becomes one lsSubdet row, paired with an export bill found
                ' by matching bl_no_im to the import bill number.
                For Each wRow As Object In wTable.Rows
                    Bl_im = wRow("bl_no").ToString
                    Dim wConnDB2 As DataSet
                    Dim wTable2 As DataTable
                    wConnDB2 = New DataSet
                    wTable2 = New DataTable
                    expSQL = " Select * from tgds_exp_edi Where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "' and tship_dec_no = '" & Replace(txTranDecNo.Text, "'", "''") & "' and bl_no_im = '" & Replace(Bl_im, "'", "''") & "' order by tship_dec_no DESC"
                    Tbno = "Type"
                    Conn.CloseConnection(SqlConn)
                    SqlConn = Conn.OpenConnection("")
                    wConnDB2 = Conn.SelectDataset(expSQL, Tbno, SqlConn)
                    wTable2 = wConnDB2.Tables(Tbno)
                    ' With several matching export rows, only the last row's bl_no is kept for the
                    ' pair.
                    For Each wRow2 As Object In wTable2.Rows
                        bl_ex = wRow2("bl_no").ToString
                    Next
                    ' The first column is left empty, the same layout Set_DataGrid uses for
                    ' lsDetail.
                    AnyData = New String() {"", Bl_im, bl_ex}
                    wItem = New ListViewItem(AnyData)
                    lsSubdet.Items.Add(wItem)
                Next
            Next
            Conn.CloseConnection(SqlConn)
        End If
    End Sub
    ''' <summary>
    ''' Copies the tgds_edi record for refNo into the header and detail controls. If several rows
    ''' match, each one overwrites the controls and the last row wins.
    ''' </summary>
    Private Sub SetDataToUI(ByVal refNo As String)
        Dim expSQL As String
        Dim TblNo As String

        Try
            SqlConn = Conn.OpenConnection("")
            expSQL = "Select * From tgds_edi where ReferenceNo = '" & Replace(refNo, "'", "''") & "'"
            TblNo = "tgds_edi"
            sSQLrec = Conn.SelectDataset(expSQL, TblNo, SqlConn)
            dt = sSQLrec.Tables("tgds_edi")
            For Each dr In dt.Rows
                Dim Dsql As String
                Dsql = ""
                'Header
                txRefno.Text = refNo
                txDECNo.Text = dr("TGDS_NO").ToString
                cbTranshipType.Text = dr("TranshipmentType").ToString
                cbIndicator.Text = dr("ProcessingIndicator").ToString
                txtaxincentive.Text = dr("TaxIncentivesID").ToString
                cbBonded.Text = dr("BondedPort").ToString
                txtaxincentive.Text = dr("TaxIncentivesID").ToString
                txApplicantTaxno.Text = dr("ApplicantTaxno").ToString
                txApplicantName.Text = dr("ApplicantNameEN").ToString
                txApplicantBranch.Text = dr("ApplicantBranch").ToString
                cbBrokerTaxno.Text = dr("BrokerTaxno").ToString
                ' Broker name is not stored on the record; it is cleared here and then filled from
                ' profile_applicant below.
                txBrokerName.Text = ""
                txBrokerBranch.Text = dr("BrokerBranch").ToString
                ' A blank or all-space branch defaults to "000000".
                If Trim(txBrokerBranch.Text) = "" Then txBrokerBranch.Text = "000000"
                Dim consignor_dtls As DataSet
                Dim consignor_dtl As DataTable
                Dim reg_id As String
                consignor_dtls = New DataSet
                consignor_dtl = New DataTable
                ' Reads every profile_applicant row. txBrokerName ends with the last row's
                ' BrokerName. Tax number and branch come from the profile only when the record had
                ' no tax number, and only from the first profile row, because after that
                ' cbBrokerTaxno is no longer empty.
                reg_id = " Select * from profile_applicant "
                Conn.CloseConnection(SqlConn)
                SqlConn = Conn.OpenConnection("")
                consignor_dtls = Conn.SelectDataset(reg_id, "profile_applicant", SqlConn)
                consignor_dtl = consignor_dtls.Tables("profile_applicant")
                Conn.CloseConnection(SqlConn)
                For Each wRow As Object In consignor_dtl.Rows
                    txBrokerName.Text = wRow("BrokerName").ToString
                    If cbBrokerTaxno.Text = "" Then
                        cbBrokerTaxno.Text = wRow("BrokerTaxno").ToString
                        txBrokerBranch.Text = wRow("BrokerBranch").ToString
                    End If
                Next
                ' The applicant tax number box is enabled only when a broker tax number is
                ' present, judged after the profile fallback above.
                If Trim(cbBrokerTaxno.Text) = "" Then
                    txApplicantTaxno.Enabled = False
                Else
                    txApplicantTaxno.Enabled = True
                End If
                'Detail
                txMovement.Text = dr("ModeofMovement").ToString
                cbVessel.Text = dr("VesselName").ToString
                txVoy.Text = dr("Voyage").ToString
                cbShed_im.Text = dr("ShedNoImp").ToString
                txPOD_im.Text = dr("DichargePort").ToString
                cbShed_ex.Text = dr("ShedNoExp").ToString
                txPOL_ex.Text = dr("LoadPort").ToString
                txCarType.Text = dr("CarType").ToString
                cbCarLicense.Text = dr("CarLicense").ToString
                cbCarProvince.Text = dr("CarProvince").ToString
                cbCarCountry.Text = dr("CarCountry").ToString
                cbCarLicense2.Text = dr("TrailerLicense").ToString
                cbCarProvince2.Text = dr("TrailerProvince").ToString
                cbCarCountry2.Text = dr("TrailerCountry").ToString
                txSealNo.Text = dr("SealNo").ToString
                txGPSID.Text = dr("GPSID").ToString
                txContainerNo.Text = dr("ContNo").ToString
                txContSizeType.Text = dr("ContSizeType").ToString
                Dsql = " Select STATUS_DESC as Show,STATUS,seq_no  from container_status "
                ' The status list is rebound before SelectedValue is set, so the stored
                ' ContStatusCode is matched against the STATUS column, not the displayed
                ' description.
                Set_Dropdown(Dsql, "container_status", cbContStatus, "Show", "STATUS")
                cbContStatus.SelectedValue = dr("ContStatusCode").ToString
                txUserId.Text = dr("SenderRegistrationID").ToString
                txJobno.Text = dr("JOBNO").ToString
            Next

            'Detail
            Conn.CloseConnection(SqlConn)
            SqlConn = Conn.OpenConnection("")
            expSQL = "Select * From tship_bl_edi where ReferenceNo = '" & Replace(refNo, "'", "''") & "'"
            TblNo = "tship_bl_edi"
            sSQLrec = Conn.SelectDataset(expSQL, TblNo, SqlConn)
            dt = sSQLrec.Tables("tship_bl_edi")
            For Each dr In dt.Rows
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ' On any error the connection is closed and the message shown. Controls already filled
            ' keep their values.
            Conn.CloseConnection(SqlConn)
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds lsDetail from the active (active_status '1') bill-of-lading declarations of refNo,
    ''' in tship_dec_no order. Each row has an empty first column, the declaration number, noBL and
    ''' a status label.
    ''' </summary>
    Private Sub Set_DataGrid(ByVal refNo As String)
        Try
            Dim AA As Boolean
            Dim expSQL As String
            Dim TblNo As String
            Dim CntBL As Integer
            Dim tship_dec_no As String
            Dim noBL As String
            Dim label_status As String

            SqlConn = Conn.OpenConnection("")

            tship_dec_no = ""
            noBL = ""
            label_status = ""

            '___________________________Display Detail BL Level of BL_____________________________________________________
            expSQL = "Select * From tgds_bl_edi where ReferenceNo = '" & Replace(refNo, "'", "''") & "' and active_status = '1' order by tship_dec_no"
            TblNo = "tgds_bl_edi"
            '___________________________Display Detail BL Level of BL_____________________________________________________
            sSQLrec = Conn.SelectDataset(expSQL, TblNo, SqlConn)
            dt = sSQLrec.Tables("tgds_bl_edi")
            lsDetail.Items.Clear()
            AA = False
            CntBL = 0
            For Each dr In dt.Rows
                CntBL = CntBL + 1
                tship_dec_no = dr("tship_dec_no").ToString
                noBL = dr("noBL").ToString
                label_status = dr("label_status").ToString
                ' One-letter codes become words; for example "S" shows as "Send". Any other code,
                ' including an empty one, is shown unchanged.
                If label_status = "A" Then
                    label_status = "Accept"
                    AA = True
                ElseIf label_status = "E" Then
                    label_status = "Error"
                    AA = True
                ElseIf label_status = "R" Then
                    label_status = "Resend"
                    AA = True
                ElseIf label_status = "N" Then
                    label_status = "New"
                ElseIf label_status = "C" Then
                    label_status = "Cancel"
                    AA = True
                ElseIf label_status = "S" Then
                    label_status = "Send"
                    AA = True
                End If
                AnyData = New String() {"", tship_dec_no, noBL, label_status}
                wItem = New ListViewItem(AnyData)
                lsDetail.Items.Add(wItem)
            Next
            Conn.CloseConnection(SqlConn)
            ' Runs after the list is rebuilt, when no row is selected, so the detail area no
            ' longer shows a declaration from before the reload.
            emtryDetail()
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' sCaseSelectVSL is set before the modal picker opens. After it closes, a non-empty
    ''' sReferenceNo loads that record into both the controls and the list.
    ''' </summary>
    Private Sub btEdit_Click(sender As System.Object, e As System.EventArgs) Handles btEdit.Click
        sCaseSelectVSL = "TGDS"
        frmSelectdata.ShowDialog()
        If sReferenceNo <> "" Then

            SetDataToUI(sReferenceNo)
            Set_DataGrid(sReferenceNo)

        End If
        ' Cleared afterwards, so a later dialog or handler does not reuse this reference.
        sReferenceNo = ""
    End Sub
    ''' <summary>
    ''' Seeds sReferenceNo with the current reference before the import dialog opens. If it is still
    ''' non-empty after the dialog closes, the record is reloaded.
    ''' </summary>
    Private Sub btImport_Click(sender As System.Object, e As System.EventArgs) Handles btImport.Click
        sReferenceNo = txRefno.Text
        frmImportTSHIP.ShowDialog()
        If sReferenceNo <> "" Then
            SetDataToUI(sReferenceNo)
            Set_DataGrid(sReferenceNo)
        End If
        sReferenceNo = ""
    End Sub
    ''' <summary>
    ''' With empty text, only the list is filled. Otherwise SetCursorDDL looks up the display text
    ''' for the typed tax number, using the extra " and" filter on the base query. The list is
    ''' refilled, and the matching item is selected.
    ''' </summary>
    Private Sub cbBrokerTaxno_DropDown(sender As Object, e As System.EventArgs) Handles cbBrokerTaxno.DropDown
        Dim sDsql As String = ""
        Dim setNum As Integer
        Dim sValue As String
        If cbBrokerTaxno.Text = "" Then
            sDsql = " Select cust_name as Show,company_tax_no  from customer where company_tax_no is not null and company_tax_no <> '' "
            Set_Dropdown(sDsql, "customer", cbBrokerTaxno, "Show", "company_tax_no")
        Else
            sDsql = " Select cust_name as Show,company_tax_no  from customer where company_tax_no is not null and company_tax_no <> '' "
            sValue = ""
            sValue = SetCursorDDL(sDsql, "customer_", " and company_tax_no = '" & Replace(cbBrokerTaxno.Text, "'", "''") & "'")
            Set_Dropdown(sDsql, "customer", cbBrokerTaxno, "Show", "company_tax_no")
            ' The search start is 1 when the list has more than two items, else -1, which searches
            ' from the top. Only an index above zero is applied, so a match at index 0 is never
            ' selected here. With five items and a match at index 3, SelectedIndex becomes 3.
            setNum = cbBrokerTaxno.FindStringExact(sValue, If(cbBrokerTaxno.Items.Count > 2, 1, -1))
            If setNum > 0 Then
                cbBrokerTaxno.SelectedIndex = setNum
            End If
        End If
    End Sub

    Private Sub cbBrokerTaxno_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cbBrokerTaxno.KeyDown
        DDLshowlist(cbBrokerTaxno, e)
    End Sub

    ''' <summary>
    ''' With text and a usable selected value, Set_Dropdown2 rebinds using a query limited to that
    ''' tax number. With text but no value, nothing happens. Empty text clears the broker name.
    ''' </summary>
    Private Sub cbBrokerTaxno_LostFocus(sender As Object, e As System.EventArgs) Handles cbBrokerTaxno.LostFocus
        Dim sdsql As String = ""
        If cbBrokerTaxno.Text <> "" Then
            ' The three checks cover DBNull, Nothing, and a value whose text compares equal to
            ' Nothing. In VB that last check is also true for an empty string, so "" counts as no
            ' selection.
            If IsDBNull(cbBrokerTaxno.SelectedValue) OrElse cbBrokerTaxno.SelectedValue Is Nothing OrElse cbBrokerTaxno.SelectedValue.ToString = Nothing Then
            Else
                sdsql = " Select company_tax_no from customer where company_tax_no = '" & Replace(cbBrokerTaxno.SelectedValue.ToString, "'", "''") & "'"
                Set_Dropdown2(sdsql, "customer", cbBrokerTaxno, "company_tax_no")
            End If
        Else
            txBrokerName.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Local ds and dt hide the form-level fields of the same names, so this lookup leaves the
    ''' shared ones untouched. Name and branch come from the last customer row with this tax number.
    ''' If no row matches, both fields keep their old values.
    ''' </summary>
    Private Sub cbBrokerTaxno_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles cbBrokerTaxno.SelectedValueChanged
        Dim strsql As String = ""
        Dim ds As New DataSet
        Dim dt As New DataTable
        If cbBrokerTaxno.Text <> "" Then
            If IsDBNull(cbBrokerTaxno.SelectedValue) OrElse cbBrokerTaxno.SelectedValue Is Nothing OrElse cbBrokerTaxno.SelectedValue.ToString = Nothing Then
            Else
                strsql = "Select cust_name ,company_branch  from customer Where company_tax_no = '" & Replace(cbBrokerTaxno.SelectedValue.ToString, "'", "''") & "'"
                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(strsql, "Type", SqlConn)
                dt = ds.Tables("Type")
                For Each wRow As Object In dt.Rows
                    txBrokerName.Text = wRow("cust_name").ToString
                    txBrokerBranch.Text = wRow("company_branch").ToString
                Next
                Conn.CloseConnection(SqlConn)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same customer lookup as SelectedValueChanged, run when the user commits a choice from the
    ''' list.
    ''' </summary>
    Private Sub cbBrokerTaxno_SelectionChangeCommitted(sender As Object, e As System.EventArgs) Handles cbBrokerTaxno.SelectionChangeCommitted
        Dim strsql As String = ""
        Dim ds As New DataSet
        Dim dt As New DataTable
        If cbBrokerTaxno.Text <> "" Then
            If IsDBNull(cbBrokerTaxno.SelectedValue) OrElse cbBrokerTaxno.SelectedValue Is Nothing OrElse cbBrokerTaxno.SelectedValue.ToString = Nothing Then
            Else
                strsql = " Select cust_name ,company_branch  from customer Where company_tax_no = '" & Replace(cbBrokerTaxno.SelectedValue.ToString, "'", "''") & "'"
                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(strsql, "Type", SqlConn)
                dt = ds.Tables("Type")
                For Each wRow As Object In dt.Rows
                    txBrokerName.Text = wRow("cust_name").ToString
                    txBrokerBranch.Text = wRow("company_branch").ToString
                Next
                Conn.CloseConnection(SqlConn)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The car type key is MANCDE+SUBCDE joined together, and the display text is "key | TYPDSC".
    ''' The base query has no WHERE clause, so the filter passed to SetCursorDDL starts with "
    ''' where", unlike the broker query's " and".
    ''' </summary>
    Private Sub txCarType_DropDown(sender As Object, e As System.EventArgs) Handles txCarType.DropDown
        Dim sDsql As String = ""
        Dim setNum As Integer
        Dim sValue As String
        If txCarType.Text = "" Then
            sDsql = " Select MANCDE+SUBCDE + ' | '+ TYPDSC as Show,MANCDE+SUBCDE as CarType  from CarType "
            Set_Dropdown(sDsql, "customer", txCarType, "Show", "CarType")
        Else
            sDsql = " Select MANCDE+SUBCDE + ' | '+ TYPDSC as Show,MANCDE+SUBCDE as CarType  from CarType "
            sValue = ""
            sValue = SetCursorDDL(sDsql, "customer_", " where MANCDE+SUBCDE = '" & Replace(txCarType.Text, "'", "''") & "'")
            Set_Dropdown(sDsql, "customer", txCarType, "Show", "CarType")
            setNum = txCarType.FindStringExact(sValue, If(txCarType.Items.Count > 2, 1, -1))
            If setNum > 0 Then
                txCarType.SelectedIndex = setNum
            End If
        End If
    End Sub

    Private Sub txCarType_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txCarType.KeyDown
        DDLshowlist(txCarType, e)
    End Sub

    ''' <summary>
    ''' The text is split on "|" and the first part is taken, so a display text "K1 | desc" gives
    ''' "K1 " with a trailing space. SQL Server ignores trailing spaces in = comparisons, so that
    ''' still matches key K1.
    ''' </summary>
    Private Sub txCarType_LostFocus(sender As Object, e As System.EventArgs) Handles txCarType.LostFocus
        Dim sdsql As String = ""
        Dim strSplit As String()
        If txCarType.Text <> "" Then
            strSplit = Split(txCarType.Text, "|")
            sdsql = " Select MANCDE+SUBCDE + ' | '+ TYPDSC as Show,MANCDE+SUBCDE as CarType  from CarType where MANCDE+SUBCDE = '" & Replace(strSplit(0), "'", "''") & "'"
            Set_Dropdown2(sdsql, "Car", txCarType, "CarType")
        End If
    End Sub
End Class
