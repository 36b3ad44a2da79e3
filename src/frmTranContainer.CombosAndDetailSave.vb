' Handles the lookup combos, detail buttons and detail-list click of the transhipment container
' form. The lookup boxes share one pattern: DropDown reloads the list from port_lodgement,
' CARLICENSE or container_status, and Leave and LostFocus cut a "code | name" entry down to the
' code and reload it through Set_Dropdown2; Leave also rejects unknown shed or port codes. Detail
' lines in tgds_bl_edi hang off the header reference in txRefno, which must be filled before any
' save. Clicking a line in lsDetail loads it and its import and export BLs, and txTranDecNo_old
' then decides whether Save updates that line or inserts a new one. Database work goes through
' Conn and through state such as SqlConn, ds and dt that is declared outside these methods.
Imports System.Data.SqlTypes
Imports System.Data
Imports System.Data.SqlClient
Imports system.IO
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing


Partial Public Class frmTranContainer
    Inherits System.Windows.Forms.Form


#Region "----Event Combo----"
   

    ''' <summary>
    ''' On leaving the transhipment type box, reduces a "code|text" entry to its code and enables
    ''' the bonded and tax-incentive inputs only for code 4. Example: "4 | xyz" splits to "4 ",
    ''' which Trim turns into "4", so both inputs are enabled; "3" or an empty box disables them.
    ''' </summary>
    Private Sub cbTranshipType_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTranshipType.LostFocus
        Dim s As String() ' for Split Text process

        If cbTranshipType.Text <> "" Then
            ' An entry without "|" is left as it is, because Split returns the whole string as
            ' s(0).
            s = Split(cbTranshipType.Text, "|")
            cbTranshipType.Text = s(0)
        End If

        ' Trim is needed because the split keeps the space that stood before "|".
        If Trim(cbTranshipType.Text) = "4" Then
            cbBonded.Enabled = True
            txtaxincentive.Enabled = True


        Else
            cbBonded.Enabled = False
            txtaxincentive.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' Leave and LostFocus both keep only the part before the first "|" of the movement text;
    ''' running it twice gives the same result, since the second split finds no "|".
    ''' </summary>
    Private Sub txMovement_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txMovement.Leave
        Dim s As String() ' for Split Text process

        If txMovement.Text <> "" Then
            s = Split(txMovement.Text, "|")
            txMovement.Text = s(0)
        End If
    End Sub
    Private Sub txMovement_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txMovement.LostFocus
        Dim s As String() ' for Split Text process

        If txMovement.Text <> "" Then
            s = Split(txMovement.Text, "|")
            txMovement.Text = s(0)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the export shed list from port_lodgement each time it opens, showing "code | name"
    ''' with lodgement_code as the value column passed to Set_Dropdown. An empty box only loads the
    ''' list; otherwise the current text is first used to fetch a value through SetCursorDDL, and
    ''' that value is then looked up among the reloaded items.
    ''' </summary>
    Private Sub cbShed_ex_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed_ex.DropDown

        Dim sSql As String = ""
        Dim iSetCur As Integer
        Dim sCurValue As String

        If cbShed_ex.Text = "" Then
            sSql = " Select lodgement_code+' | '+lodgement_name as Show,lodgement_code  from port_lodgement "
            Set_Dropdown(sSql, "port_lodgement", cbShed_ex, "Show", "lodgement_code")
        Else
            sSql = " Select lodgement_code+' | '+lodgement_name  as Show,lodgement_code  from port_lodgement "
            sCurValue = ""
            sCurValue = SetCursorDDL(sSql, "shed", " Where lodgement_code = '" & Replace(cbShed_ex.Text, "'", "''") & "'") ' Comment เพราะต้อง Set Default ก่อน แล้วมาดึง Table ขึ้นใหม่ จะได้รายการเต็ม
            Set_Dropdown(sSql, "port_lodgement", cbShed_ex, "Show", "lodgement_code")
            ' With more than two items the exact-match search starts after index 1; with two or
            ' fewer it starts at the top. Only a hit above index 0 is applied, so a match on the
            ' first item or no match (-1) leaves whatever selection Set_Dropdown made.
            iSetCur = cbShed_ex.FindStringExact(sCurValue, If(cbShed_ex.Items.Count > 2, 1, -1))
            If iSetCur > 0 Then cbShed_ex.SelectedIndex = iSetCur
        End If


    End Sub


    ''' <summary>
    ''' Key handling is passed to DDLshowlist, which every lookup combo in this file shares.
    ''' </summary>
    Private Sub cbShed_ex_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbShed_ex.KeyDown
        DDLshowlist(cbShed_ex, e)
    End Sub

    ''' <summary>
    ''' On leaving, narrows the box to the code before "|", reloads it through Set_Dropdown2 with a
    ''' query for that single code, then checks the result with ValidateShed. An unknown code gives
    ''' a warning, clears the box and hands it to SelectAgain so the user enters it again.
    ''' </summary>
    Private Sub cbShed_ex_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed_ex.Leave

        Dim s As String() ' for Split Text process
        Dim sSql As String = ""
        If cbShed_ex.Text <> "" Then
            s = Split(cbShed_ex.Text, "|")
            sSql = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(s(0), "'", "''") & "'"
            Set_Dropdown2(sSql, "port_lodgement", cbShed_ex, "lodgement_code")
            ' ValidateShed reads the text as it stands after Set_Dropdown2, not the raw entry.
            If ValidateShed(cbShed_ex.Text) Then
            Else
                MessageBox.Show("ไม่พบ Shed No นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
                cbShed_ex.Text = ""
                SelectAgain(cbShed_ex)
            End If

        Else
        End If
    End Sub

    ''' <summary>
    ''' Repeats the narrowing and reload of the Leave handler without validation, so both run on
    ''' each exit and only Leave can reject the code.
    ''' </summary>
    Private Sub cbShed_ex_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed_ex.LostFocus
        Dim s As String() ' for Split Text process
        Dim sSql As String = ""
        If cbShed_ex.Text <> "" Then
            s = Split(cbShed_ex.Text, "|")
            sSql = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(s(0), "'", "''") & "'"
            Set_Dropdown2(sSql, "port_lodgement", cbShed_ex, "lodgement_code")
        End If
    End Sub

    ''' <summary>
    ''' Same lookup and selection rule as cbShed_ex_DropDown, for the import shed box.
    ''' </summary>
    Private Sub cbShed_im_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed_im.DropDown

        Dim sSql As String = ""
        Dim iSetCur As Integer
        Dim sCurValue As String

        If cbShed_im.Text = "" Then
            sSql = " Select lodgement_code+' | '+lodgement_name as Show,lodgement_code  from port_lodgement "
            Set_Dropdown(sSql, "port_lodgement", cbShed_im, "Show", "lodgement_code")
        Else
            sSql = " Select lodgement_code+' | '+lodgement_name  as Show,lodgement_code  from port_lodgement "
            sCurValue = ""
            sCurValue = SetCursorDDL(sSql, "shed", " Where lodgement_code = '" & Replace(cbShed_im.Text, "'", "''") & "'") ' Comment เพราะต้อง Set Default ก่อน แล้วมาดึง Table ขึ้นใหม่ จะได้รายการเต็ม
            Set_Dropdown(sSql, "port_lodgement", cbShed_im, "Show", "lodgement_code")
            iSetCur = cbShed_im.FindStringExact(sCurValue, If(cbShed_im.Items.Count > 2, 1, -1))
            If iSetCur > 0 Then cbShed_im.SelectedIndex = iSetCur
        End If


    End Sub

    Private Sub cbShed_im_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbShed_im.KeyDown
        DDLshowlist(cbShed_im, e)
    End Sub

    ''' <summary>
    ''' Import counterpart of cbShed_ex_Leave, with the same reload, shed check and warning.
    ''' </summary>
    Private Sub cbShed_im_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed_im.Leave

        Dim s As String() ' for Split Text process
        Dim sSql As String = ""
        If cbShed_im.Text <> "" Then
            s = Split(cbShed_im.Text, "|")
            sSql = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(s(0), "'", "''") & "'"
            Set_Dropdown2(sSql, "port_lodgement", cbShed_im, "lodgement_code")
            If ValidateShed(cbShed_im.Text) Then

            Else
                MessageBox.Show("ไม่พบ Shed No นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
                cbShed_im.Text = ""
                SelectAgain(cbShed_im)
            End If
        Else
        End If
    End Sub

    Private Sub cbShed_im_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed_im.LostFocus
        Dim s As String() ' for Split Text process
        Dim sSql As String = ""
        If cbShed_im.Text <> "" Then
            s = Split(cbShed_im.Text, "|")
            sSql = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(s(0), "'", "''") & "'"
            Set_Dropdown2(sSql, "port_lodgement", cbShed_im, "lodgement_code")
        End If
    End Sub

    ''' <summary>
    ''' The export POL box is filled from port_lodgement too, and its current text is looked up
    ''' under the same "shed" key as the shed boxes.
    ''' </summary>
    Private Sub txPOL_ex_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles txPOL_ex.DropDown

        Dim sSql As String = ""
        Dim iSetCur As Integer
        Dim sCurValue As String

        If txPOL_ex.Text = "" Then
            sSql = " Select lodgement_code+' | '+lodgement_name as Show,lodgement_code  from port_lodgement "
            Set_Dropdown(sSql, "port_lodgement", txPOL_ex, "Show", "lodgement_code")
        Else
            sSql = " Select lodgement_code+' | '+lodgement_name  as Show,lodgement_code  from port_lodgement "
            sCurValue = ""
            sCurValue = SetCursorDDL(sSql, "shed", " Where lodgement_code = '" & Replace(txPOL_ex.Text, "'", "''") & "'") ' Comment เพราะต้อง Set Default ก่อน แล้วมาดึง Table ขึ้นใหม่ จะได้รายการเต็ม
            Set_Dropdown(sSql, "port_lodgement", txPOL_ex, "Show", "lodgement_code")
            iSetCur = txPOL_ex.FindStringExact(sCurValue, If(txPOL_ex.Items.Count > 2, 1, -1))
            If iSetCur > 0 Then txPOL_ex.SelectedIndex = iSetCur
        End If


    End Sub

    Private Sub txPOL_ex_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txPOL_ex.KeyDown
        DDLshowlist(txPOL_ex, e)
    End Sub

    Private Sub txPOL_ex_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txPOL_ex.Leave

        Dim s As String() ' for Split Text process
        Dim sSql As String = ""
        If txPOL_ex.Text <> "" Then
            s = Split(txPOL_ex.Text, "|")
            sSql = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(s(0), "'", "''") & "'"
            Set_Dropdown2(sSql, "port_lodgement", txPOL_ex, "lodgement_code")
            ' Port codes are checked with ValidateShed, so a POL is accepted only if it exists as
            ' a lodgement code.
            If ValidateShed(txPOL_ex.Text) Then

            Else
                MessageBox.Show("ไม่พบ Shed No นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
                txPOL_ex.Text = ""
                SelectAgain(txPOL_ex)
            End If
        Else
        End If
    End Sub

    Private Sub txPOL_ex_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txPOL_ex.LostFocus
        Dim s As String() ' for Split Text process
        Dim sSql As String = ""
        If txPOL_ex.Text <> "" Then
            s = Split(txPOL_ex.Text, "|")
            sSql = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(s(0), "'", "''") & "'"
            Set_Dropdown2(sSql, "port_lodgement", txPOL_ex, "lodgement_code")
        End If
    End Sub

    ''' <summary>
    ''' Import POD box, with the same list and selection rule as txPOL_ex_DropDown.
    ''' </summary>
    Private Sub txPOD_im_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles txPOD_im.DropDown

        Dim sSql As String = ""
        Dim iSetCur As Integer
        Dim sCurValue As String

        If txPOD_im.Text = "" Then
            sSql = " Select lodgement_code+' | '+lodgement_name as Show,lodgement_code  from port_lodgement "
            Set_Dropdown(sSql, "port_lodgement", txPOD_im, "Show", "lodgement_code")
        Else
            sSql = " Select lodgement_code+' | '+lodgement_name  as Show,lodgement_code  from port_lodgement "
            sCurValue = ""
            sCurValue = SetCursorDDL(sSql, "shed", " Where lodgement_code = '" & Replace(txPOD_im.Text, "'", "''") & "'") ' Comment เพราะต้อง Set Default ก่อน แล้วมาดึง Table ขึ้นใหม่ จะได้รายการเต็ม
            Set_Dropdown(sSql, "port_lodgement", txPOD_im, "Show", "lodgement_code")
            iSetCur = txPOD_im.FindStringExact(sCurValue, If(txPOD_im.Items.Count > 2, 1, -1))
            If iSetCur > 0 Then txPOD_im.SelectedIndex = iSetCur
        End If


    End Sub
    Private Sub txPOD_im_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txPOD_im.KeyDown
        DDLshowlist(txPOD_im, e)
    End Sub

    Private Sub txPOD_im_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txPOD_im.Leave

        Dim s As String() ' for Split Text process
        Dim sSql As String = ""
        If txPOD_im.Text <> "" Then
            s = Split(txPOD_im.Text, "|")
            sSql = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(s(0), "'", "''") & "'"
            Set_Dropdown2(sSql, "port_lodgement", txPOD_im, "lodgement_code")
            ' As with POL, the POD must pass the shed check or the box is cleared.
            If ValidateShed(txPOD_im.Text) Then

            Else
                MessageBox.Show("ไม่พบ Shed No นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
                txPOD_im.Text = ""
                SelectAgain(txPOD_im)
            End If
        Else
        End If
    End Sub

    Private Sub txPOD_im_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txPOD_im.LostFocus
        Dim s As String() ' for Split Text process
        Dim sSql As String = ""
        If txPOD_im.Text <> "" Then
            s = Split(txPOD_im.Text, "|")
            sSql = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(s(0), "'", "''") & "'"
            Set_Dropdown2(sSql, "port_lodgement", txPOD_im, "lodgement_code")
        End If
    End Sub

    ''' <summary>
    ''' The car licence list has no current-value handling: each opening reloads all CARLICENSENO
    ''' values, with the plate as both shown text and value.
    ''' </summary>
    Private Sub cbCarLicense_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCarLicense.DropDown
        Dim sSql As String = ""

        sSql = " Select CARLICENSENO as Show,CARLICENSENO  from CARLICENSE "
        Set_Dropdown(sSql, "CARLICENSE", cbCarLicense, "Show", "CARLICENSENO")

    End Sub

    Private Sub cbCarLicense_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbCarLicense.KeyDown
        DDLshowlist(cbCarLicense, e)
    End Sub

    ''' <summary>
    ''' After narrowing the plate to the part before "|", reads its province and country codes from
    ''' CARLICENSE and copies them into cbCarProvince and cbCarCountry.
    ''' </summary>
    Private Sub cbCarLicense_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCarLicense.Leave

        Dim s As String() ' for Split Text process
        Dim sSql As String = ""
        If cbCarLicense.Text <> "" Then
            s = Split(cbCarLicense.Text, "|")
            sSql = " Select CARLICENSENO as Show,CARLICENSENO  from CARLICENSE where CARLICENSENO = '" & Replace(s(0), "'", "''") & "'"
            Set_Dropdown2(sSql, "CARLICENSENO", cbCarLicense, "CARLICENSENO")

            Dim sSelSQL As String


            ' SqlConn, sSQLrec, dt and dr are not declared in this method, so this lookup
            ' overwrites state that other handlers on the form also use.
            SqlConn = Conn.OpenConnection(StrConn)
            sSelSQL = " Select PROVINCECODE, PROVINCEDESC, COUNTRYCODE, COUNTRYDESC from CARLICENSE Where CARLICENSENO = '" & Replace(s(0), "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(sSelSQL, "RFIPC", SqlConn)
            dt = sSQLrec.Tables("RFIPC")
            Conn.CloseConnection(SqlConn)

            ' When no row is found, the province and country boxes keep their values; when one
            ' plate has several rows, the last row's codes win.
            If dt.Rows.Count > 0 Then
              
                For Each dr In dt.Rows
                    cbCarProvince.Text = dr("PROVINCECODE").ToString

                    cbCarCountry.Text = dr("COUNTRYCODE").ToString

                Next
            Else
            End If

        Else
        End If

    End Sub

    ''' <summary>
    ''' Repeats the Leave lookup on LostFocus, so province and country are filled again on each
    ''' exit.
    ''' </summary>
    Private Sub cbCarLicense_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCarLicense.LostFocus
        Dim s As String() ' for Split Text process
        Dim sSql As String = ""
        If cbCarLicense.Text <> "" Then
            s = Split(cbCarLicense.Text, "|")
            sSql = " Select CARLICENSENO as Show,CARLICENSENO  from CARLICENSE where CARLICENSENO = '" & Replace(s(0), "'", "''") & "'"
            Set_Dropdown2(sSql, "CARLICENSENO", cbCarLicense, "CARLICENSENO")

            Dim sSelSQL As String


            SqlConn = Conn.OpenConnection(StrConn)
            sSelSQL = " Select PROVINCECODE, PROVINCEDESC, COUNTRYCODE, COUNTRYDESC from CARLICENSE Where CARLICENSENO = '" & Replace(s(0), "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(sSelSQL, "RFIPC", SqlConn)
            dt = sSQLrec.Tables("RFIPC")
            Conn.CloseConnection(SqlConn)

            If dt.Rows.Count > 0 Then

                For Each dr In dt.Rows
                    cbCarProvince.Text = dr("PROVINCECODE").ToString

                    cbCarCountry.Text = dr("COUNTRYCODE").ToString

                Next
            Else
            End If

        End If
    End Sub

    '-----------
    Private Sub cbCarLicense2_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCarLicense2.DropDown
        ' Second plate box, loaded the same way as cbCarLicense.
        Dim sSql As String = ""

        sSql = " Select CARLICENSENO as Show,CARLICENSENO  from CARLICENSE "
        Set_Dropdown(sSql, "CARLICENSE", cbCarLicense2, "Show", "CARLICENSENO")

    End Sub

    Private Sub cbCarLicense2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbCarLicense2.KeyDown
        DDLshowlist(cbCarLicense2, e)
    End Sub

    ''' <summary>
    ''' Fills cbCarProvince2 and cbCarCountry2 from the plate in the second box; the CARLICENSE
    ''' lookup and its no-row and many-row behaviour match cbCarLicense_Leave.
    ''' </summary>
    Private Sub cbCarLicense2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCarLicense2.Leave

        Dim s As String() ' for Split Text process
        Dim sSql As String = ""
        If cbCarLicense2.Text <> "" Then
            s = Split(cbCarLicense2.Text, "|")
            sSql = " Select CARLICENSENO as Show,CARLICENSENO  from CARLICENSE where CARLICENSENO = '" & Replace(s(0), "'", "''") & "'"
            Set_Dropdown2(sSql, "port_lodgement", cbCarLicense2, "lodgement_code")

            Dim sSelSQL As String


            SqlConn = Conn.OpenConnection(StrConn)
            sSelSQL = " Select PROVINCECODE, PROVINCEDESC, COUNTRYCODE, COUNTRYDESC from CARLICENSE Where CARLICENSENO = '" & Replace(s(0), "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(sSelSQL, "RFIPC", SqlConn)
            dt = sSQLrec.Tables("RFIPC")
            Conn.CloseConnection(SqlConn)


            If dt.Rows.Count > 0 Then
                For Each dr In dt.Rows
                    cbCarProvince2.Text = dr("PROVINCECODE").ToString

                    cbCarCountry2.Text = dr("COUNTRYCODE").ToString
                Next
            Else
            End If

        Else
        End If

    End Sub

    ''' <summary>
    ''' LostFocus repeat of the second-plate lookup, as for the first plate.
    ''' </summary>
    Private Sub cbCarLicense2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCarLicense2.LostFocus
        Dim s As String() ' for Split Text process
        Dim sSql As String = ""
        If cbCarLicense2.Text <> "" Then
            s = Split(cbCarLicense2.Text, "|")
            sSql = " Select CARLICENSENO as Show,CARLICENSENO  from CARLICENSE where CARLICENSENO = '" & Replace(s(0), "'", "''") & "'"
            Set_Dropdown2(sSql, "port_lodgement", cbCarLicense2, "lodgement_code")


            Dim sSelSQL As String


            SqlConn = Conn.OpenConnection(StrConn)
            sSelSQL = " Select PROVINCECODE, PROVINCEDESC, COUNTRYCODE, COUNTRYDESC from CARLICENSE Where CARLICENSENO = '" & Replace(s(0), "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(sSelSQL, "RFIPC", SqlConn)
            dt = sSQLrec.Tables("RFIPC")
            Conn.CloseConnection(SqlConn)


            If dt.Rows.Count > 0 Then
                For Each dr In dt.Rows
                    cbCarProvince2.Text = dr("PROVINCECODE").ToString

                    cbCarCountry2.Text = dr("COUNTRYCODE").ToString
                Next
            Else
            End If
        End If
    End Sub
    '------------
    Private Sub cbContStatus_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbContStatus.DropDown

        ' The status list shows STATUS_DESC with STATUS as the value; seq_no is read as well.
        Dim sSql As String = ""
        Dim iSetCur As Integer
        Dim sCurValue As String

        If cbContStatus.Text = "" Then
            sSql = " Select STATUS_DESC as Show,STATUS,seq_no  from container_status "
            Set_Dropdown(sSql, "container_status", cbContStatus, "Show", "STATUS")
        Else
            sSql = " Select STATUS_DESC as Show,STATUS,seq_no  from container_status "
            sCurValue = ""
            ' Unlike the port boxes, the lookup uses the STATUS code behind the shown description
            ' (SelectedValue) rather than the shown text.
            sCurValue = SetCursorDDL(sSql, "tbl_Port", " Where STATUS = '" & Replace(cbContStatus.SelectedValue.ToString(), "'", "''") & "'") ' Comment เพราะต้อง Set Default ก่อน แล้วมาดึง Table ขึ้นใหม่ จะได้รายการเต็ม
            Set_Dropdown(sSql, "container_status", cbContStatus, "Show", "STATUS")
            iSetCur = cbContStatus.FindStringExact(sCurValue, If(cbContStatus.Items.Count > 2, 1, -1))
            If iSetCur > 0 Then cbContStatus.SelectedIndex = iSetCur
        End If


    End Sub

    Private Sub cbContStatus_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbContStatus.KeyDown
        DDLshowlist(cbContStatus, e)
    End Sub

#End Region


#Region "----Button func----"

    ''' <summary>
    ''' Clears the detail inputs, txTranDecNo_old (so Save adds a line) and the BL sub-list.
    ''' txStatus is left as it is.
    ''' </summary>
    Private Sub emtryDetail()
        txTranDecNo.Text = ""
        txTranDecNo_old.Text = ""
        txNoBl.Text = ""
        lsSubdet.Items.Clear()
    End Sub

    ''' <summary>
    ''' Header fields and lsDetail are not touched; only the detail inputs are reset.
    ''' </summary>
    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        emtryDetail()
    End Sub

    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Ticks every line in the detail list, as frmTSHIP's Select All does. btDesel does the reverse.
    ''' </summary>
    Private Sub btSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSelect.Click
        For i As Integer = 0 To lsDetail.Items.Count - 1
            lsDetail.Items(i).Checked = True
        Next
    End Sub

    Private Sub btDesel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDesel.Click
        For i As Integer = 0 To lsDetail.Items.Count - 1
            lsDetail.Items(i).Checked = False
        Next
    End Sub

    ''' <summary>
    ''' Saves one detail line of tgds_bl_edi for the header in txRefno. It needs a saved header, a
    ''' transit declaration number and a BL count, and it stops at the first one missing, putting
    ''' focus on that box where it has one. txTranDecNo_old picks the branch: empty means insert a
    ''' new row; otherwise it updates the row found by the reference and the old number, which lets
    ''' the number itself be changed.
    ''' </summary>
    Private Sub btSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btSave.Click

        Dim Chk_RunNo As Boolean = False

        If Trim(txRefno.Text) = "" Then
            MsgBox("ยังไม่บันทึกส่วนของ Header กรุณาบันทึกก่อน")
            Exit Sub
        End If
        If (txTranDecNo.Text) = "" Then
            MsgBox("กรุณาใส่ค่า Transit Dec No. ก่อน Save ")
            txTranDecNo.Select()
            Exit Sub
        End If

        If (txNoBl.Text) = "" Then
            MsgBox("กรุณาใส่ค่า No. of BL ก่อน Save ")
            txNoBl.Select()
            Exit Sub
        End If

        Try


            SqlConn = Conn.OpenConnection("")
            Dim Str_I As String

            Dim Str_U As String

            ' Neither branch sets txTranDecNo_old or reloads lsDetail, so a later Save takes the
            ' same branch again.
            If txTranDecNo_old.Text = "" Then
                Str_I = ""
                Str_I = "Insert INTO tgds_bl_edi(ReferenceNo,tship_dec_no,noBL,LastEntry,label_status,last_user,last_update,active_status)values"
                ' Val turns the BL count text into a number: "12" gives 12, "3x" gives 3, and text
                ' with no leading digits gives 0. New rows start with LastEntry and label_status
                ' 'N', active_status '1', the login user and the server time.
                Str_I = Str_I + "('" + Replace(Me.txRefno.Text, "'", "''") + "','" + Replace(Me.txTranDecNo.Text, "'", "''") + "'," & Val(txNoBl.Text) & ",'N','N','" & Replace(sLoginUser, "'", "''") & "',getdate(),'1')"
                Chk_RunNo = Conn.Update_Insert_Delete_Data(Str_I, SqlConn)

                ' Only success shows a message; a False result ends without one.
                If Chk_RunNo = True Then
                    MsgBox("Update Detail Completed")
                Else
                End If

            Else
                Str_U = ""
                ' The update changes only the number and the BL count; the flags, user and time
                ' set on insert stay as they were.
                Str_U = "Update tgds_bl_edi Set tship_dec_no = '" & Replace(txTranDecNo.Text, "'", "''") & "',noBL = " & Val(txNoBl.Text)
                Str_U = Str_U + " Where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "' and tship_dec_no = '" & Replace(txTranDecNo_old.Text, "'", "''") & "'"
                Chk_RunNo = Conn.Update_Insert_Delete_Data(Str_U, SqlConn)

                If Chk_RunNo = True Then
                    MsgBox("Update Detail Completed")
                Else
                End If


            End If

            Conn.CloseConnection(SqlConn)

        Catch ex As Exception
            ' The exception itself is not reported; the handler only closes the connection.
            Conn.CloseConnection(SqlConn)

        End Try


    End Sub

#End Region

#Region "Event ListView Check"
    ''' <summary>
    ''' Loads the clicked detail line back into the edit boxes and rebuilds lsSubdet with its BL
    ''' pairs. The declaration number comes from the second column of the selected item and the
    ''' status from the fourth; the row itself is read again from tgds_bl_edi by reference and
    ''' number.
    ''' </summary>
    Private Sub lsDetail_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lsDetail.Click
        Dim sSql As String = ""
        Dim sSql2 As String = ""
        If lsDetail.SelectedItems.Count > 0 Then
            SqlConn = Conn.OpenConnection("")
            ' Here sSql holds a declaration number, not a query.
            sSql = lsDetail.SelectedItems(0).SubItems(1).Text

            sSql2 = "Select * from tgds_bl_edi where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "' and tship_dec_no = '" & Replace(sSql, "'", "''") & "'"
            ds = Conn.SelectDataset(sSql2, "SelBL", SqlConn)
            dt = ds.Tables("SelBL")
            ' Clearing comes after the query and before filling, so a click that finds no row
            ' leaves the detail boxes empty.
            emtryDetail()


            For Each dr In dt.Rows

                ' These block-level ds and dt hide the shared ones, so the import query below does
                ' not replace the table the outer loop is walking.
                Dim ds As New DataSet
                Dim dt As New DataTable

                ' Setting txTranDecNo_old puts the form in update mode for the next Save.
                txTranDecNo_old.Text = dr("tship_dec_no").ToString
                txTranDecNo.Text = dr("tship_dec_no").ToString
                txNoBl.Text = dr("noBL").ToString
                txStatus.Text = lsDetail.SelectedItems(0).SubItems(3).Text

                Dim bl_ex As String = ""
                Dim Bl_im As String = ""

                ' The import BLs for this line are read in descending tship_dec_no order, and each
                ' becomes one lsSubdet row.
                sSQL = " Select * from tgds_imp_edi Where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "' and tship_dec_no = '" & Replace(txTranDecNo.Text, "'", "''") & "' order by tship_dec_no DESC"
                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(sSQL, "Type", SqlConn)
                dt = ds.Tables("Type")

                ' Cleared for each row of the outer loop, so only the BLs of the last matching
                ' tgds_bl_edi row remain.
                lsSubdet.Items.Clear()


                For Each drIm In dt.Rows
                    Bl_im = drIm("bl_no").ToString
                    Dim ds2 As New DataSet
                    Dim dt2 As New DataTable
                    ' Export BLs are tied to an import BL through bl_no_im; if several match, the
                    ' last one read is shown.
                    sSQL = " Select * from tgds_exp_edi Where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "' and tship_dec_no = '" & Replace(txTranDecNo.Text, "'", "''") & "' and bl_no_im = '" & Replace(Bl_im, "'", "''") & "' order by tship_dec_no DESC"
                    SqlConn = Conn.OpenConnection("")
                    ds2 = Conn.SelectDataset(sSQL, "Type", SqlConn)
                    dt2 = ds2.Tables("Type")

                    For Each dr2 In dt2.Rows
                        bl_ex = dr2("bl_no").ToString
                    Next

                    ' Row layout: a blank first column, then the import BL, then the export BL.
                    ' AnyData and wItem are shared with the rest of the form, not local.
                    AnyData = New String(2) {"", Bl_im, bl_ex}

                    wItem = New ListViewItem(AnyData)

                    lsSubdet.Items.Add(wItem)

                Next

            Next


        End If
    End Sub


#End Region

End Class
