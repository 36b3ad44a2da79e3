' Saves the container transhipment header and prepares the form when it opens. The save handler
' checks the required fields in a fixed order and fills in missing user and applicant data from
' profile_applicant or tblBroker_Applicant. It then inserts a new tgds_edi row under a generated
' reference number, or updates the row keyed by txRefno, and copies the ports to tgds_imp_edi and
' tgds_exp_edi. On load, getApplicantProfile fills the applicant and broker fields, and a
' non-empty shared sReferenceNo loads an existing record; FormClosed clears it. The dropdown
' handlers fill combo boxes from lookup tables and reduce "code | name" text back to the code.
Imports System.Data.SqlClient
Imports System.Math
Imports System.Net.WebRequestMethods
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports TarCode.WinForms
Partial Public Class frmTranContainer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each check below stops at the first empty required field, shows a message, focuses that
    ''' control and exits before anything is written. Any exception thrown after that closes SqlConn
    ''' and shows only the generic "Save Header Failed" message, so no detail reaches the user.
    ''' </summary>
    Private Sub btHSave_Click(sender As Object, e As EventArgs) Handles btHSave.Click
        Dim sSQL As String = ""
        Dim bResult As Boolean = False
        Dim newRefNo As String = ""
        Dim ContStatusSelected As String = ""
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


            ' Container size type and status are required only when a container number is entered;
            ' an empty container number skips both checks.
            If txContainerNo.Text = "" Then
            Else
                If txContSizeType.Text = "" Then
                    MsgBox("กรุณาใส่ค่า Container Size Type ก่อน Save ")
                    txContSizeType.Select()
                    Exit Sub
                End If
                If cbContStatus.Text = "" Then
                    MsgBox("กรุณาใส่ค่า Container Status ก่อน Save ")
                    cbContStatus.Select()
                    Exit Sub
                End If
            End If

            ' A car license is required only when a car type is given. A license without a type
            ' passes.
            If txCarType.Text <> "" Then
                If cbCarLicense.Text = "" Then
                    MsgBox("กรณีมีข้อมูล Car Type กรุณาใส่ค่า Car License ก่อน Save ")
                    cbCarLicense.Select()
                    Exit Sub
                End If
            End If
            If txMovement.Text = "" Then
                MsgBox("กรุณาใส่ค่า Mode of Movement ก่อน Save  ")
                txMovement.Select()
                Exit Sub
            End If
            ' Voyage is required only for movement modes "1" and "2". Trim makes a voyage of only
            ' spaces count as empty, while txMovement is compared untrimmed.
            If txMovement.Text = "1" Or txMovement.Text = "2" Then
                If Trim(txVoy.Text) = "" Then
                    MsgBox("กรณี Mode of Movement = 1,2 กรุณาใส่ค่า Voyage ก่อน Save ")
                    txVoy.Select()
                    Exit Sub
                End If
            End If
            ' A blank user id is loaded from profile_applicant. With several rows the loop keeps
            ' the last row's value, and with no rows the box stays empty and the message below
            ' stops the save. These lines use the form-level sSQLrec and dt through Me.
            If Trim(txUserId.Text) = "" Then
                'ดึง XML User จาก config Appli
                SqlConn = Conn.OpenConnection("")
                Dim Wh_User As String = " Select * from profile_applicant"
                Me.sSQLrec = Conn.SelectDataset(Wh_User, "profile_applicant", SqlConn)
                Me.dt = Me.sSQLrec.Tables("profile_applicant")
                For Each dr In Me.dt.Rows
                    txUserId.Text = dr.Item("xml_user_id_appli").ToString
                Next
                Conn.CloseConnection(SqlConn)

                If txUserId.Text = "" Then
                    MsgBox("ไม่พบ XML User ID ใน Config Applicant กรุณาบันทึกก่อนทำการ Save Header ")
                    txUserId.Select()
                    Exit Sub
                End If
            End If
            Dim BrokerBranch As String = ""
            Dim BrokerTaxNo As String = ""
            Dim applicantName As String = ""
            Dim applicantNameEN As String = ""
            Dim applicantNameTH As String = ""
            Dim applicantAddress As String = ""
            Dim applicantCountry As String = ""
            Dim applicantDistrict As String = ""
            Dim applicantSubProvince As String = ""
            Dim applicantProvince As String = ""
            Dim applicantPostcode As String = ""

            SqlConn = Conn.OpenConnection("")
            ' These locals shadow the form fields of the same names, so every unqualified sSQLrec
            ' and dt below refers to them.
            Dim sSQLrec As New DataSet
            Dim dt As New DataTable
            Dim Wh_Cust As String = ""
            'ดึงข้อมูล Applicant จาก table Broker_Appli
            If Trim(cbBrokerTaxno.Text) = "" Then
                ' With no broker tax number, applicant data comes from profile_applicant, and with
                ' several rows the last row wins. BrokerTaxNo and BrokerBranch hold the
                ' applicant's tax number and branch here, and they are written to the
                ' ApplicantTaxno and ApplicantBranch columns.
                Wh_Cust = " Select * from profile_applicant "
                sSQLrec = Conn.SelectDataset(Wh_Cust, "profile_applicant", SqlConn)
                dt = sSQLrec.Tables("profile_applicant")
                For Each drApp As Object In dt.Rows
                    applicantName = ""
                    BrokerTaxNo = drApp.Item("ApplicantTaxno").ToString()
                    BrokerBranch = drApp.Item("ApplicantBranch").ToString
                    applicantNameEN = drApp.Item("ApplicantNameEN").ToString
                    applicantNameTH = drApp.Item("ApplicantNameTH").ToString

                    applicantAddress = drApp.Item("ApplicantAddress").ToString
                    applicantDistrict = drApp.Item("ApplicantDistrict").ToString
                    applicantSubProvince = drApp.Item("ApplicantSubprovince").ToString
                    applicantProvince = drApp.Item("ApplicantProvince").ToString
                    applicantPostcode = drApp.Item("ApplicantPostcode").ToString
                    applicantCountry = drApp.Item("ApplicantCountry").ToString
                Next
            Else
                ' With a broker chosen, the one row matching all four broker and applicant keys is
                ' used. If no row matches, every applicant value stays an empty string and empty
                ' strings are saved. Each value has its single quotes doubled before it goes into
                ' the SQL text.
                Wh_Cust = " Select top 1 * from tblBroker_Applicant Where BrokerTaxno = '" & Replace(cbBrokerTaxno.Text, "'", "''") & "' and BrokerBranch = '" & Replace(txBrokerBranch.Text, "'", "''") & "' and ApplicantTaxno = '" & Replace(txApplicantTaxno.Text, "'", "''") & "' and ApplicantBranch = '" & Replace(txApplicantBranch.Text, "'", "''") & "'"
                sSQLrec = Conn.SelectDataset(Wh_Cust, "tblBroker_Applicant", SqlConn)
                dt = sSQLrec.Tables("tblBroker_Applicant")
                For Each drApp As Object In dt.Rows
                    applicantName = ""
                    BrokerTaxNo = drApp.Item("ApplicantTaxno").ToString()
                    BrokerBranch = drApp.Item("ApplicantBranch").ToString
                    applicantNameEN = drApp.Item("ApplicantNameEN").ToString
                    applicantNameTH = drApp.Item("ApplicantNameTH").ToString

                    applicantAddress = drApp.Item("ApplicantAddress").ToString
                    applicantDistrict = drApp.Item("ApplicantDistrict").ToString
                    applicantSubProvince = drApp.Item("ApplicantSubprovince").ToString
                    applicantProvince = drApp.Item("ApplicantProvince").ToString
                    applicantPostcode = drApp.Item("ApplicantPostcode").ToString
                    applicantCountry = drApp.Item("ApplicantCountry").ToString
                Next
            End If

            If cbContStatus.Text <> "" Then
                ' The status code saved is the combo's bound value, not its displayed text.
                ContStatusSelected = cbContStatus.SelectedValue.ToString
            Else
                ContStatusSelected = ""
            End If

            If txRefno.Text = "" Then
                ' An empty txRefno means a new header, so a reference number is generated for it.
                ' The form gets the number and UpdaterefnoApp("TGDS") is called only after the
                ' insert reports success. Once txRefno is filled, later clicks take the Update
                ' branch.
                newRefNo = gen.GenerateRefnoApp("TGDS", "")
                SqlConn = Conn.OpenConnection("")
                sSQL = "Insert INTO tgds_edi(ReferenceNo, ProcessingIndicator, TranshipmentType, ApplicantTaxno, ApplicantBranch, ApplicantNameEN, ApplicantNameTH"
                sSQL = sSQL & ", BrokerTaxno, BrokerBranch, TaxIncentivesID, ModeofMovement, CarLicense, GPSID "
                sSQL = sSQL & ",CarType, CarProvince, CarCountry, TrailerLicense, TrailerProvince, TrailerCountry"
                sSQL = sSQL & ", VesselName, Voyage, ShedNoImp, DichargePort, ShedNoExp, LoadPort, ContNo, ContSizeType, ContStatusCode, SealNo"
                ' The column list and the values list must keep the same order. active_status is
                ' fixed to '1', last_user comes from sLoginUser and last_update comes from the
                ' server's getdate(). The column is spelled DichargePort, as the table names it.
                sSQL = sSQL & ", SenderRegistrationID, active_status, last_user, last_update,JOBNO)values"
                sSQL = sSQL & "('" & Replace(newRefNo, "'", "''") & "','" & Replace(cbIndicator.Text, "'", "''") & "','" & Replace(Trim(cbTranshipType.Text), "'", "''") & "','" & Replace(BrokerTaxNo, "'", "''") & "','" & Replace(BrokerBranch, "'", "''") & "','" & Replace(applicantNameEN, "'", "''") & "','" & Replace(applicantNameTH, "'", "''") & "'"
                sSQL = sSQL & ",'" & Replace(cbBrokerTaxno.Text, "'", "''") & "','" & Replace(txBrokerBranch.Text, "'", "''") & "','" & Replace(txtaxincentive.Text, "'", "''") & "','" & Replace(txMovement.Text, "'", "''") & "','" & Replace(cbCarLicense.Text, "'", "''") & "','" & Replace(txGPSID.Text, "'", "''") & "'"
                sSQL = sSQL & ",'" & Replace(txCarType.Text, "'", "''") & "','" & Replace(cbCarProvince.Text, "'", "''") & "','" & Replace(cbCarCountry.Text, "'", "''") & "','" & Replace(cbCarLicense2.Text, "'", "''") & "','" & Replace(cbCarProvince2.Text, "'", "''") & "','" & Replace(cbCarCountry2.Text, "'", "''") & "'"
                sSQL = sSQL & ",'" & Replace(cbVessel.Text, "'", "''") & "','" & Replace(txVoy.Text, "'", "''") & "','" & Replace(cbShed_im.Text, "'", "''") & "','" & Replace(txPOD_im.Text, "'", "''") & "','" & Replace(cbShed_ex.Text, "'", "''") & "','" & Replace(txPOL_ex.Text, "'", "''") & "','" & Replace(txContainerNo.Text, "'", "''") & "','" & Replace(txContSizeType.Text, "'", "''") & "','" & Replace(ContStatusSelected, "'", "''") & "','" & Replace(txSealNo.Text, "'", "''") & "'"
                sSQL = sSQL & ",'" & Replace(txUserId.Text, "'", "''") & "','1','" & Replace(sLoginUser, "'", "''") & "',getdate(),'" & Replace(txJobno.Text, "'", "''") & "')"
                bResult = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)
                If bResult = True Then
                    txRefno.Text = newRefNo
                    gen.UpdaterefnoApp("TGDS")
                    MsgBox("Save Header Completed To Reference No : " & newRefNo)
                    ' The discharge and load ports are copied to the import and export detail rows
                    ' with the same reference. These results are not checked, and if no detail row
                    ' exists yet nothing changes.
                    SqlConn = Conn.OpenConnection("")
                    Dim rSQL2 As String = ""
                    rSQL2 = "Update tgds_imp_edi Set DischargePort = '" & Replace(txPOD_im.Text, "'", "''") & "' Where ReferenceNo = '" & Replace(newRefNo, "'", "''") & "'"
                    Conn.Update_Insert_Delete_Data(rSQL2, SqlConn)
                    rSQL2 = "Update tgds_exp_edi Set LoadPort = '" & Replace(txPOL_ex.Text, "'", "''") & "' Where ReferenceNo = '" & Replace(newRefNo, "'", "''") & "'"
                    Conn.Update_Insert_Delete_Data(rSQL2, SqlConn)
                    Conn.CloseConnection(SqlConn)
                End If

            Else
                ' The update rewrites every header column for the current reference but leaves
                ' active_status and last_user unchanged. The applicant values are the ones
                ' resolved above, not the values in the applicant text boxes.
                SqlConn = Conn.OpenConnection("")
                sSQL = "Update tgds_edi Set ProcessingIndicator = '" & Replace(cbIndicator.Text, "'", "''") & "',TranshipmentType = '" & Replace(Trim(cbTranshipType.Text), "'", "''") & "',ApplicantTaxno = '" & Replace(BrokerTaxNo, "'", "''") & "',ApplicantBranch = '" & Replace(BrokerBranch, "'", "''") & "',ApplicantNameEN = '" & Replace(applicantNameEN, "'", "''") & "',ApplicantNameTH = '" & Replace(applicantNameTH, "'", "''") & "' "
                sSQL = sSQL & ",BrokerTaxno = '" & Replace(cbBrokerTaxno.Text, "'", "''") & "',BrokerBranch = '" & Replace(txBrokerBranch.Text, "'", "''") & "'"
                sSQL = sSQL & ",CarType = '" & Replace(txCarType.Text, "'", "''") & "' ,CarLicense = '" & Replace(cbCarLicense.Text, "'", "''") & "',CarProvince = '" & Replace(cbCarProvince.Text, "'", "''") & "',CarCountry = '" & Replace(cbCarCountry.Text, "'", "''") & "',TrailerLicense = '" & Replace(cbCarLicense2.Text, "'", "''") & "',TrailerProvince = '" & Replace(cbCarProvince2.Text, "'", "''") & "',TrailerCountry = '" & Replace(cbCarCountry2.Text, "'", "''") & "'"
                sSQL = sSQL & ",VesselName = '" & Replace(cbVessel.Text, "'", "''") & "', Voyage = '" & Replace(txVoy.Text, "'", "''") & "', ShedNoImp = '" & Replace(cbShed_im.Text, "'", "''") & "', DichargePort = '" & Replace(txPOD_im.Text, "'", "''") & "', ShedNoExp = '" & Replace(cbShed_ex.Text, "'", "''") & "', LoadPort = '" & Replace(txPOL_ex.Text, "'", "''") & "', ContNo = '" & Replace(txContainerNo.Text, "'", "''") & "', ContSizeType = '" & Replace(txContSizeType.Text, "'", "''") & "', ContStatusCode = '" & Replace(ContStatusSelected, "'", "''") & "'"
                sSQL = sSQL & ", SealNo = '" & Replace(txSealNo.Text, "'", "''") & "', GPSID = '" & Replace(txGPSID.Text, "'", "''") & "',TaxIncentivesID = '" & Replace(txtaxincentive.Text, "'", "''") & "',ModeofMovement = '" & Replace(txMovement.Text, "'", "''") & "' ,SenderRegistrationID = '" & Replace(txUserId.Text, "'", "''") & "',last_update = getdate(),JOBNO = '" & Replace(txJobno.Text, "'", "''") & "' Where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "'"
                bResult = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)
                If bResult = True Then
                    ' The same port copy runs as in the insert branch, and the message appears
                    ' only after the header update has succeeded.
                    SqlConn = Conn.OpenConnection("")
                    Dim rSQL2 As String = ""
                    rSQL2 = "Update tgds_imp_edi Set DischargePort = '" & Replace(txPOD_im.Text, "'", "''") & "' Where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "'"
                    Conn.Update_Insert_Delete_Data(rSQL2, SqlConn)
                    rSQL2 = "Update tgds_exp_edi Set LoadPort = '" & Replace(txPOL_ex.Text, "'", "''") & "' Where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "'"
                    Conn.Update_Insert_Delete_Data(rSQL2, SqlConn)
                    Conn.CloseConnection(SqlConn)
                    MsgBox("Update Header Completed")
                End If
            End If

            ' This closes whatever connection SqlConn currently refers to, including when the
            ' write returned False and no message was shown.
            Conn.CloseConnection(SqlConn)

        Catch ex As Exception
            ' This runs after any exception in the validation lookups or the writes.
            Conn.CloseConnection(SqlConn)
            MsgBox("Save Header Failed")
        End Try


    End Sub
    ''' <summary>
    ''' brokerFlag "1" means broker mode: the applicant fields are cleared and enabled for entry,
    ''' and the broker fields are filled only when BrokerTaxno is non-empty. Any other flag fills
    ''' the applicant fields, locks the tax number box and clears the broker fields. txUserId is set
    ''' from every row, so with several rows the last row wins, and with no rows the controls stay
    ''' unchanged.
    ''' </summary>
    Private Sub getApplicantProfile()
        SqlConn = Conn.OpenConnection("")
        Dim Wh_Cust As String = " Select * from profile_applicant"
        Dim brokerFlag As String = ""
        sSQLrec = Conn.SelectDataset(Wh_Cust, "profile_applicant", SqlConn)
        dt = sSQLrec.Tables("profile_applicant")
        For Each dr In dt.Rows
            brokerFlag = dr.Item("brokerFlag").ToString()
            If brokerFlag = "1" Then
                txApplicantTaxno.Text = ""
                txApplicantBranch.Text = ""
                txApplicantName.Text = ""
                If dr.Item("BrokerTaxno").ToString() <> "" Then
                    cbBrokerTaxno.Text = dr.Item("BrokerTaxno").ToString()
                    txBrokerBranch.Text = dr.Item("BrokerBranch").ToString()
                    txBrokerName.Text = dr.Item("BrokerName").ToString()
                End If
                txApplicantTaxno.Enabled = True
            Else
                txApplicantTaxno.Enabled = False
                txApplicantTaxno.Text = dr.Item("ApplicantTaxno").ToString()
                txApplicantBranch.Text = dr.Item("ApplicantBranch").ToString()
                txApplicantName.Text = dr.Item("ApplicantNameEN").ToString()
                cbBrokerTaxno.Text = ""
                txBrokerBranch.Text = ""
                txBrokerName.Text = ""
            End If
            txUserId.Text = dr.Item("xml_user_id_appli").ToString
        Next
        Conn.CloseConnection(SqlConn)
    End Sub

    Private Sub frmTranContainer_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' sReferenceNo is shared state that the caller sets before opening the form, so clearing
        ' it makes the next open start a new header.
        sReferenceNo = ""
    End Sub

    Private Sub frmTranContainer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FocusOnDropDown(Me)
        ' The profile load runs on every open. For an existing reference, SetDataToUI afterwards
        ' overwrites the fields with the stored record, and for a new header the profile is loaded
        ' a second time.
        getApplicantProfile()
        'Header
        If sReferenceNo = "" Then
            getApplicantProfile()
        Else
            SetDataToUI(sReferenceNo)
            Set_DataGrid(sReferenceNo)
        End If
    End Sub
    Private Sub cbVessel_im_DropDown(sender As Object, e As EventArgs) Handles cbVessel.DropDown
        Dim wh_vessel As String = ""
        ' A blank combo gets the full vessel list. Otherwise SetCursorDDL looks up the current
        ' vessel, the list is rebuilt, and that entry is searched for so it can be reselected.
        If cbVessel.Text = "" Then
            wh_vessel = " Select vessel as Show,vessel  from callsign "
            Set_Dropdown(wh_vessel, "callsign", cbVessel, "Show", "vessel")
        Else
            wh_vessel = " Select vessel as Show,vessel  from callsign "
            Dim Iret As Integer
            Dim VesselIn As String = ""
            VesselIn = SetCursorDDL(wh_vessel, "callsign2", " Where vessel = '" & Replace(cbVessel.Text, "'", "''") & "'")
            Set_Dropdown(wh_vessel, "callsign", cbVessel, "Show", "vessel")
            ' FindStringExact searches after index 1 when the list has more than two items, and
            ' from the start otherwise. Because only Iret > 0 is applied, a match at index 0 or no
            ' match (-1) leaves the selection as it is.
            Iret = cbVessel.FindStringExact(VesselIn, If(cbVessel.Items.Count > 2, 1, -1))
            If Iret > 0 Then
                cbVessel.SelectedIndex = Iret
            End If
        End If
    End Sub

    Private Sub cbVessel_im_KeyDown(sender As Object, e As KeyEventArgs) Handles cbVessel.KeyDown
        DDLshowlist(cbVessel, e)
    End Sub

    Private Sub cbBonded_DropDown(sender As Object, e As EventArgs) Handles cbBonded.DropDown
        Dim wh_Shed As String = ""
        If cbBonded.Text = "" Then
            ' Entries are shown as "code | name" with lodgement_code as the value, following the
            ' same blank-versus-reselect pattern as the vessel list.
            wh_Shed = " Select lodgement_code+' | '+lodgement_name as Show,lodgement_code  from port_lodgement "
            Set_Dropdown(wh_Shed, "port_lodgement", cbBonded, "Show", "lodgement_code")
        Else
            wh_Shed = " Select lodgement_code+' | '+lodgement_name  as Show,lodgement_code  from port_lodgement "
            Dim Iret As Integer
            Dim shedIn As String = ""
            shedIn = SetCursorDDL(wh_Shed, "shed", " Where lodgement_code = '" & Replace(cbBonded.Text, "'", "''") & "'")
            Set_Dropdown(wh_Shed, "port_lodgement", cbBonded, "Show", "lodgement_code")
            Iret = cbBonded.FindStringExact(shedIn, If(cbBonded.Items.Count > 2, 1, -1))
            If Iret > 0 Then
                cbBonded.SelectedIndex = Iret
            End If
        End If
    End Sub
    Private Sub cbBonded_KeyDown(sender As Object, e As KeyEventArgs) Handles cbBonded.KeyDown
        DDLshowlist(cbBonded, e)
    End Sub
    Private Sub cbBonded_Leave(sender As Object, e As EventArgs) Handles cbBonded.Leave
        Dim wh_Shed As String = ""
        If cbBonded.Text <> "" Then
            ' The code is the text before the first "|". For "ABC | Name" that is "ABC " with a
            ' trailing space, which SQL Server ignores in an = comparison, so the row still
            ' matches.
            Dim record() As String = Split(cbBonded.Text, "|")
            wh_Shed = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(record(0), "'", "''") & "'"
            Set_Dropdown2(wh_Shed, "port_lodgement", cbBonded, "lodgement_code")
            ' If ValidateShed rejects the text, a warning is shown, the text is cleared and
            ' SelectAgain is called on the combo. Empty text skips validation.
            If ValidateShed(cbBonded.Text) = True Then

            Else
                MessageBox.Show("ไม่พบ Shed No นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
                cbBonded.Text = ""
                SelectAgain(cbBonded)
            End If
        Else

        End If
    End Sub
    ''' <summary>
    ''' This repeats the code lookup on focus loss without the validation warning.
    ''' </summary>
    Private Sub cbBonded_LostFocus(sender As Object, e As EventArgs) Handles cbBonded.LostFocus
        Dim wh_Shed As String = ""
        If cbBonded.Text <> "" Then
            Dim record() As String = Split(cbBonded.Text, "|")
            wh_Shed = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(record(0), "'", "''") & "'"
            Set_Dropdown2(wh_Shed, "port_lodgement", cbBonded, "lodgement_code")
        End If
    End Sub
    ''' <summary>
    ''' This keeps only the code before "|". For "A | text" the result is "A " with the space kept,
    ''' and that untrimmed value is what the save writes. Running it again in LostFocus changes
    ''' nothing because no "|" is left.
    ''' </summary>
    Private Sub cbIndicator_Leave(sender As Object, e As EventArgs) Handles cbIndicator.Leave
        If cbIndicator.Text <> "" Then
            Dim record() As String = Split(cbIndicator.Text, "|")
            cbIndicator.Text = record(0)
        End If
    End Sub
    Private Sub cbIndicator_LostFocus(sender As Object, e As EventArgs) Handles cbIndicator.LostFocus
        If cbIndicator.Text <> "" Then
            Dim record() As String = Split(cbIndicator.Text, "|")
            cbIndicator.Text = record(0)
        End If
    End Sub
    ''' <summary>
    ''' This reduces the text to its code as above, then enables the bonded shed and tax incentive
    ''' inputs only when the trimmed type is "4".
    ''' </summary>
    Private Sub cbTranshipType_Leave(sender As Object, e As EventArgs) Handles cbTranshipType.Leave
        If cbTranshipType.Text <> "" Then
            Dim record() As String = Split(cbTranshipType.Text, "|")
            cbTranshipType.Text = record(0)
        End If
        If Trim(cbTranshipType.Text) = "4" Then
            cbBonded.Enabled = True
            txtaxincentive.Enabled = True
        Else
            ' Disabling the tax incentive box keeps its text, and the save still writes
            ' txtaxincentive.Text whatever the type is.
            cbBonded.Enabled = False
            txtaxincentive.Enabled = False
        End If


    End Sub

End Class
