' Handles the cargo and party entry controls of a manifest form: combo boxes for package and
' weight units, cargo type, shed, IMO class, UN number, movement and container status, plus
' buttons that open dialogs for parties, goods text and marks. Most lookup combos follow the same
' cycle. DropDown fills the list from a reference table through Set_Dropdown and tries to reselect
' the current entry, and KeyDown hands keys to DDLshowlist. LostFocus or Leave then takes the code
' before the first "|" and passes a one-row query to Set_Dropdown2. The cargo type choice enables
' or clears the matching IMO class and UN number combos. The party buttons and text dialogs
' exchange data through shared variables (sCusCode, the sFlag fields, the four party arrays,
' sGoods, sMark), which are set before ShowDialog and read back after it returns.
Partial Public Class frmMMAN_ex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' An empty box is skipped. Otherwise only the text before the first "|" is used as the unit
    ''' code, so "CTN | Cartons" looks up "CTN " (with its trailing space) in RFPKG, while an entry
    ''' without "|" is used whole.
    ''' </summary>
    Private Sub cbPUnit_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPUnit.LostFocus
        Dim str_Query As String = ""
        Dim patunit() As String
        If cbPUnit.Text <> "" Then
            patunit = Split(cbPUnit.Text, "|")

            ' Single quotes in the code are doubled, so a value such as O'X stays inside the SQL
            ' string literal instead of ending it.
            str_Query = " Select G_UNITC from RFPKG where G_UNITC = '" & Replace(patunit(0), "'", "''") & "'"
            Call Set_Dropdown2(str_Query, "unit", cbPUnit, "G_UNITC")
        End If
    End Sub


    ''' <summary>
    ''' Runs on Leave. A unit rejected by ValidateWT shows a warning and passes the box to
    ''' SelectAgain, while an accepted unit needs no action here.
    ''' </summary>
    Private Sub cbMUnit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMUnit.Leave
        If ValidateWT(cbMUnit.Text) = True Then
        Else
            MessageBox.Show("ไม่พบ Weight Unit นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
            SelectAgain(cbMUnit)
        End If
    End Sub

    Private Sub cbMUnit_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMUnit.LostFocus
    End Sub

    ''' <summary>
    ''' Rebuilds the list every time it opens. With an empty box the list is just loaded. Otherwise
    ''' SetCursorDDL is asked, with a Where clause on the currently selected CARGOTYPE_CODE, for the
    ''' text to reselect after the reload.
    ''' </summary>
    Private Sub cbCargoType_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCargoType.DropDown
        Dim strsql As String = ""
        Dim retindex As Integer
        Dim sCur_value As String
        If cbCargoType.Text = "" Then
            strsql = " Select CARGOTYPE_DESC as Show,CARGOTYPE_CODE  from cargo_type "
            Call Set_Dropdown(strsql, "cargo_type", cbCargoType, "Show", "CARGOTYPE_CODE")
        Else
            strsql = " Select CARGOTYPE_DESC as Show,CARGOTYPE_CODE  from cargo_type "
            sCur_value = ""
            ' The Where clause is built from SelectedValue before Set_Dropdown runs with the same
            ' query, so it reflects the entry chosen before the list is refilled. Convert.ToString
            ' turns a Nothing value into an empty string rather than failing.
            sCur_value = SetCursorDDL(strsql, "cargotype", " Where CARGOTYPE_CODE = '" & Replace(Convert.ToString(cbCargoType.SelectedValue), "'", "''") & "'")
            Call Set_Dropdown(strsql, "cargo_type", cbCargoType, "Show", "CARGOTYPE_CODE")
            ' With more than two items, the exact-text search starts after index 1; with two or
            ' fewer, startIndex is -1 and it starts from the top.
            retindex = cbCargoType.FindStringExact(sCur_value, If(cbCargoType.Items.Count > 2, 1, -1))
            ' Only a result above 0 is applied. A miss (-1) or a hit at index 0 leaves the
            ' selection as Set_Dropdown left it. For example, with 5 items and the text found at
            ' index 3, SelectedIndex becomes 3.
            If retindex > 0 Then
                cbCargoType.SelectedIndex = retindex
            End If
        End If
    End Sub

    ''' <summary>
    ''' Key handling is delegated to DDLshowlist, which every combo here that has a DropDown handler
    ''' also uses from its KeyDown.
    ''' </summary>
    Private Sub cbCargoType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbCargoType.KeyDown
        Call DDLshowlist(cbCargoType, e)
    End Sub

    ''' <summary>
    ''' Sets the IMO class and UN number boxes from the chosen cargo type. An empty box, or a value
    ''' that is Nothing, DBNull or empty, leaves them as they are.
    ''' </summary>
    Private Sub cbCargoType_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCargoType.LostFocus
        If cbCargoType.Text <> "" Then
            ' In VB a string compared with = Nothing is also true for "", so an empty-string value
            ' falls into this do-nothing branch as well.
            If IsDBNull(cbCargoType.SelectedValue) OrElse cbCargoType.SelectedValue Is Nothing OrElse cbCargoType.SelectedValue.ToString = Nothing Then
            Else
                ' Only code "2" enables the two dependent boxes. Any other code disables them and
                ' clears their SelectedValue, so no stale IMO class or UN number remains.
                If cbCargoType.SelectedValue.ToString = "2" Then
                    cbIMOClass.Enabled = True
                    cbUNNo.Enabled = True
                Else
                    cbIMOClass.Enabled = False
                    cbUNNo.Enabled = False
                    cbIMOClass.SelectedValue = ""
                    cbUNNo.SelectedValue = ""
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same reload-and-reselect cycle as cbCargoType_DropDown, applied to the second cargo type box
    ''' and keyed on that box's own SelectedValue.
    ''' </summary>
    Private Sub cbSCargoType_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSCargoType.DropDown
        Dim strsql As String = ""
        Dim retindex As Integer
        Dim sCur_value As String

        If cbSCargoType.Text = "" Then
            strsql = " Select CARGOTYPE_DESC as Show,CARGOTYPE_CODE  from cargo_type "
            Call Set_Dropdown(strsql, "cargo_type", cbSCargoType, "Show", "CARGOTYPE_CODE")
        Else
            strsql = " Select CARGOTYPE_DESC as Show,CARGOTYPE_CODE  from cargo_type "

            sCur_value = ""
            sCur_value = SetCursorDDL(strsql, "cargotype", " Where CARGOTYPE_CODE = '" & Replace(Convert.ToString(cbSCargoType.SelectedValue), "'", "''") & "'")
            Call Set_Dropdown(strsql, "cargo_type", cbSCargoType, "Show", "CARGOTYPE_CODE")
            retindex = cbSCargoType.FindStringExact(sCur_value, If(cbSCargoType.Items.Count > 2, 1, -1))
            If retindex > 0 Then
                cbSCargoType.SelectedIndex = retindex
            End If
        End If
    End Sub

    Private Sub cbSCargoType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbSCargoType.KeyDown
        Call DDLshowlist(cbSCargoType, e)
    End Sub

    ''' <summary>
    ''' Mirrors cbCargoType_LostFocus for the second set. Code "2" enables cbSIMOClass and cbSUNNo;
    ''' any other non-empty code disables and clears both.
    ''' </summary>
    Private Sub cbSCargoType_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSCargoType.LostFocus
        If cbSCargoType.Text <> "" Then
            If IsDBNull(cbSCargoType.SelectedValue) OrElse cbSCargoType.SelectedValue Is Nothing OrElse cbSCargoType.SelectedValue.ToString = Nothing Then
            Else
                If cbSCargoType.SelectedValue.ToString = "2" Then
                    cbSIMOClass.Enabled = True
                    cbSUNNo.Enabled = True
                Else
                    cbSIMOClass.Enabled = False
                    cbSUNNo.Enabled = False
                    cbSIMOClass.SelectedValue = ""
                    cbSUNNo.SelectedValue = ""
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lists sheds from port_lodgement with lodgement_code as the value. The reselect Where clause
    ''' uses the selected lodgement_code, not the displayed text.
    ''' </summary>
    Private Sub cbShed_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed.DropDown
        Dim strsql As String = ""
        Dim retindex As Integer
        Dim sCur_value As String

        If cbShed.Text = "" Then
            ' The SQL + operator joins code, separator and name into one display column, so a row
            ' shows as "code | name".
            strsql = " Select lodgement_code+' | '+lodgement_name as Show,lodgement_code  from port_lodgement "
            Call Set_Dropdown(strsql, "port_lodgement", cbShed, "Show", "lodgement_code")
        Else
            strsql = " Select lodgement_code+' | '+lodgement_name  as Show,lodgement_code  from port_lodgement "

            sCur_value = ""
            sCur_value = SetCursorDDL(strsql, "shed", " Where lodgement_code = '" & Replace(Convert.ToString(cbShed.SelectedValue), "'", "''") & "'")
            Call Set_Dropdown(strsql, "port_lodgement", cbShed, "Show", "lodgement_code")
            retindex = cbShed.FindStringExact(sCur_value, If(cbShed.Items.Count > 2, 1, -1))
            If retindex > 0 Then
                cbShed.SelectedIndex = retindex
            End If
        End If
    End Sub

    Private Sub cbShed_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbShed.KeyDown
        Call DDLshowlist(cbShed, e)
    End Sub

    ''' <summary>
    ''' An empty box is skipped. Otherwise the text before the first "|" goes to Set_Dropdown2, then
    ''' ValidateShed checks the box text. On failure a warning is shown, the box is emptied and
    ''' passed to SelectAgain.
    ''' </summary>
    Private Sub cbShed_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed.Leave
        Dim str_Query As String = ""
        Dim shedNo() As String
        If cbShed.Text <> "" Then
            shedNo = Split(cbShed.Text, "|")
            str_Query = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(shedNo(0), "'", "''") & "'"
            Call Set_Dropdown2(str_Query, "port_lodgement", cbShed, "lodgement_code")

            ' ValidateShed receives cbShed.Text as it stands after Set_Dropdown2 has run, not the
            ' split code.
            If ValidateShed(cbShed.Text) = True Then
            Else
                MessageBox.Show("ไม่พบ Shed No นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
                cbShed.Text = ""
                SelectAgain(cbShed)
                Exit Sub
            End If
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Repeats the Set_Dropdown2 lookup from cbShed_Leave. WinForms raises Leave and LostFocus in
    ''' an order that depends on whether focus moved by keyboard or by mouse, so both handlers can
    ''' run the query on one focus change.
    ''' </summary>
    Private Sub cbShed_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed.LostFocus
        Dim str_Query As String = ""
        Dim shedNo() As String
        If cbShed.Text <> "" Then
            shedNo = Split(cbShed.Text, "|")
            str_Query = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(shedNo(0), "'", "''") & "'"
            Call Set_Dropdown2(str_Query, "port_lodgement", cbShed, "lodgement_code")
        End If
    End Sub

    ''' <summary>
    ''' Unlike the cargo type boxes, the reselect Where clause here is keyed on the box Text rather
    ''' than SelectedValue. It compares imo_code with the whole text as shown, so a bare code such
    ''' as "3" is compared as "3", while "3 | name" is compared as that full string.
    ''' </summary>
    Private Sub cbSIMOClass_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSIMOClass.DropDown
        Dim strsql As String = ""
        Dim retindex As Integer
        Dim sCur_value As String

        If cbSIMOClass.Text = "" Then
            strsql = " Select imo_code+' | '+ ltrim(rtrim(imo_name)) as Show,imo_code  from imoclass "
            Call Set_Dropdown(strsql, "imoclass", cbSIMOClass, "Show", "imo_code")
        Else
            strsql = " Select imo_code+' | '+ ltrim(rtrim(imo_name)) as Show,imo_code  from imoclass "

            sCur_value = ""
            sCur_value = SetCursorDDL(strsql, "imo_class", " Where imo_code = '" & Replace(cbSIMOClass.Text, "'", "''") & "'")
            Call Set_Dropdown(strsql, "imoclass", cbSIMOClass, "Show", "imo_code")
            retindex = cbSIMOClass.FindStringExact(sCur_value, If(cbSIMOClass.Items.Count > 2, 1, -1))
            If retindex > 0 Then
                cbSIMOClass.SelectedIndex = retindex
            End If
        End If
    End Sub

    Private Sub cbIMOClass_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbIMOClass.DropDown
        Dim strsql As String = ""
        Dim retindex As Integer
        Dim sCur_value As String

        If cbIMOClass.Text = "" Then
            strsql = " Select imo_code+' | '+ ltrim(rtrim(imo_name)) as Show,imo_code  from imoclass "
            Call Set_Dropdown(strsql, "imoclass", cbIMOClass, "Show", "imo_code")
        Else
            strsql = " Select imo_code+' | '+ ltrim(rtrim(imo_name)) as Show,imo_code  from imoclass "

            sCur_value = ""
            sCur_value = SetCursorDDL(strsql, "imo_class", " Where imo_code = '" & Replace(cbIMOClass.Text, "'", "''") & "'")
            Call Set_Dropdown(strsql, "imoclass", cbIMOClass, "Show", "imo_code")
            retindex = cbIMOClass.FindStringExact(sCur_value, If(cbIMOClass.Items.Count > 2, 1, -1))
            If retindex > 0 Then
                cbIMOClass.SelectedIndex = retindex
            End If
        End If
    End Sub

    Private Sub cbSIMOClass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbSIMOClass.KeyDown
        Call DDLshowlist(cbSIMOClass, e)
    End Sub
    Private Sub cbIMOClass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbIMOClass.KeyDown
        Call DDLshowlist(cbIMOClass, e)
    End Sub

    ''' <summary>
    ''' Runs even when the box is empty. Split of "" gives one empty element, so the query then asks
    ''' for imo_code = ''.
    ''' </summary>
    Private Sub cbSIMOClass_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSIMOClass.LostFocus
        Dim str_Query As String = ""
        Dim IMOClassNo() As String
        IMOClassNo = Split(cbSIMOClass.Text, "|")
        str_Query = " Select imo_code from imoclass where imo_code = '" & Replace(IMOClassNo(0), "'", "''") & "'"
        Call Set_Dropdown2(str_Query, "imoclass", cbSIMOClass, "imo_code")
    End Sub
    ''' <summary>
    ''' Same lookup as cbSIMOClass_LostFocus, for the first IMO class box, including the empty-text
    ''' case.
    ''' </summary>
    Private Sub cbIMOClass_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbIMOClass.LostFocus
        Dim str_Query As String = ""
        Dim IMOClassNo() As String
        IMOClassNo = Split(cbIMOClass.Text, "|")
        str_Query = " Select imo_code from imoclass where imo_code = '" & Replace(IMOClassNo(0), "'", "''") & "'"
        Call Set_Dropdown2(str_Query, "imoclass", cbIMOClass, "imo_code")
    End Sub


    ''' <summary>
    ''' Shows CARGOMOVE_DESC with CARGOMOVE_CODE as the value. As with cargo type, the reselect
    ''' Where clause is keyed on SelectedValue.
    ''' </summary>
    Private Sub cbMovement_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMovement.DropDown
        Dim strsql As String = ""
        Dim retindex As Integer
        Dim sCur_value As String

        If cbMovement.Text = "" Then
            strsql = " Select CARGOMOVE_DESC as Show,CARGOMOVE_CODE  from cargo_movement "
            Call Set_Dropdown(strsql, "cargo_movement", cbMovement, "Show", "CARGOMOVE_CODE")
        Else
            strsql = " Select CARGOMOVE_DESC as Show,CARGOMOVE_CODE  from cargo_movement "

            sCur_value = ""
            sCur_value = SetCursorDDL(strsql, "cargomovement", " Where CARGOMOVE_CODE = '" & Replace(Convert.ToString(cbMovement.SelectedValue), "'", "''") & "'")

            Call Set_Dropdown(strsql, "cargo_movement", cbMovement, "Show", "CARGOMOVE_CODE")
            retindex = cbMovement.FindStringExact(sCur_value, If(cbMovement.Items.Count > 2, 1, -1))
            If retindex > 0 Then
                cbMovement.SelectedIndex = retindex
            End If
        End If
    End Sub

    Private Sub cbMovement_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbMovement.KeyDown
        Call DDLshowlist(cbMovement, e)
    End Sub

    Private Sub cbMovement_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMovement.LostFocus
    End Sub

    ''' <summary>
    ''' Shows "un_code | un_name" with un_code as the value. As with the IMO class boxes, the
    ''' reselect Where clause is keyed on the box Text.
    ''' </summary>
    Private Sub cbSUNNo_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSUNNo.DropDown
        Dim strsql As String = ""
        Dim retindex As Integer
        Dim sCur_value As String

        If cbSUNNo.Text = "" Then
            strsql = " Select un_code+' | '+un_name as Show,un_code  from unclass "
            Call Set_Dropdown(strsql, "unclass", cbSUNNo, "Show", "un_code")
        Else
            strsql = " Select un_code+' | '+un_name as Show,un_code  from unclass "

            sCur_value = ""
            sCur_value = SetCursorDDL(strsql, "un_class", " Where un_code = '" & Replace(cbSUNNo.Text, "'", "''") & "'")
            Call Set_Dropdown(strsql, "unclass", cbSUNNo, "Show", "un_code")
            retindex = cbSUNNo.FindStringExact(sCur_value, If(cbSUNNo.Items.Count > 2, 1, -1))
            If retindex > 0 Then
                cbSUNNo.SelectedIndex = retindex
            End If
        End If
    End Sub

    Private Sub cbSUNNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbSUNNo.KeyDown
        Call DDLshowlist(cbSUNNo, e)
    End Sub

    ''' <summary>
    ''' Filters typed characters: digits, backspace and Enter pass through. Anything else is
    ''' swallowed, a warning is shown, and focus goes back to the box.
    ''' </summary>
    Private Sub cbSUNNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbSUNNo.KeyPress
        Select Case Asc(UCase(e.KeyChar))    'Suppress all keys except 0-9
            ' Keys.Back (8) and Keys.Enter (13) equal the character codes of backspace and
            ' carriage return, so they can be compared directly with the Asc result. UCase leaves
            ' digits unchanged.
            Case Asc("0") To Asc("9"), Keys.Back, Keys.Enter
                e.Handled = False
            Case Else
                ' Setting Handled keeps the rejected character out of the box, and Select returns
                ' focus to the box once the message is closed.
                e.Handled = True
                MessageBox.Show("กรุณาระบุข้อมูลเป็นตัวเลขเท่านั้น")
                cbSUNNo.Select()
        End Select
    End Sub

    ''' <summary>
    ''' As with the IMO class boxes, an empty box still runs the query, here for un_code = ''.
    ''' </summary>
    Private Sub cbSUNNo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSUNNo.LostFocus
        Dim str_Query As String = ""
        Dim UNNo() As String
        UNNo = Split(cbSUNNo.Text, "|")
        str_Query = " Select un_code from unclass where un_code = '" & Replace(UNNo(0), "'", "''") & "'"
        Call Set_Dropdown2(str_Query, "unclass", cbSUNNo, "un_code")
    End Sub

    ''' <summary>
    ''' Same list and reselect logic as cbSUNNo_DropDown, for the first UN number box.
    ''' </summary>
    Private Sub cbUNNo_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbUNNo.DropDown
        Dim strsql As String = ""
        Dim retindex As Integer
        Dim sCur_value As String

        If cbUNNo.Text = "" Then
            strsql = " Select un_code+' | '+un_name as Show,un_code  from unclass "
            Call Set_Dropdown(strsql, "unclass", cbUNNo, "Show", "un_code")
        Else
            strsql = " Select un_code+' | '+un_name as Show,un_code  from unclass "

            sCur_value = ""
            sCur_value = SetCursorDDL(strsql, "un_class", " Where un_code = '" & Replace(cbUNNo.Text, "'", "''") & "'")
            Call Set_Dropdown(strsql, "unclass", cbUNNo, "Show", "un_code")
            retindex = cbUNNo.FindStringExact(sCur_value, If(cbUNNo.Items.Count > 2, 1, -1))
            If retindex > 0 Then
                cbUNNo.SelectedIndex = retindex
            End If
        End If
    End Sub

    Private Sub cbUNNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbUNNo.KeyDown
        Call DDLshowlist(cbUNNo, e)
    End Sub

    ''' <summary>
    ''' Same digit-only filter as cbSUNNo_KeyPress, for the first UN number box.
    ''' </summary>
    Private Sub cbUNNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbUNNo.KeyPress
        Select Case Asc(UCase(e.KeyChar))    'Suppress all keys except 0-9
            Case Asc("0") To Asc("9"), Keys.Back, Keys.Enter
                e.Handled = False
            Case Else
                e.Handled = True
                MessageBox.Show("กรุณาระบุข้อมูลเป็นตัวเลขเท่านั้น")
                cbUNNo.Select()
        End Select
    End Sub

    Private Sub cbUNNo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbUNNo.LostFocus
        Dim str_Query As String = ""
        Dim UNNo() As String
        UNNo = Split(cbUNNo.Text, "|")
        str_Query = " Select un_code from unclass where un_code = '" & Replace(UNNo(0), "'", "''") & "'"
        Call Set_Dropdown2(str_Query, "unclass", cbUNNo, "un_code")
    End Sub

    ''' <summary>
    ''' Shows "STATUS | STATUS_DESC" with STATUS as the value. The reselect Where clause compares
    ''' STATUS with the whole box Text, not with the part before "|".
    ''' </summary>
    Private Sub cbConStatus_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbConStatus.DropDown
        Dim strsql As String = ""
        Dim retindex As Integer
        Dim sCur_value As String

        If cbConStatus.Text = "" Then
            strsql = " Select STATUS+' | '+STATUS_DESC    as Show,STATUS  from container_status "
            Call Set_Dropdown(strsql, "container_status", cbConStatus, "Show", "STATUS")
        Else
            strsql = " Select STATUS+' | '+STATUS_DESC    as Show,STATUS  from container_status "

            sCur_value = ""
            sCur_value = SetCursorDDL(strsql, "STATUS", " Where STATUS = '" & Replace(cbConStatus.Text, "'", "''") & "'")
            Call Set_Dropdown(strsql, "container_status", cbConStatus, "Show", "STATUS")
            retindex = cbConStatus.FindStringExact(sCur_value, If(cbConStatus.Items.Count > 2, 1, -1))
            If retindex > 0 Then
                cbConStatus.SelectedIndex = retindex
            End If
        End If
    End Sub

    Private Sub cbConStatus_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbConStatus.KeyDown
        Call DDLshowlist(cbConStatus, e)
    End Sub

    ''' <summary>
    ''' Cuts text such as "X | desc" down to "X " before querying, and an empty box queries for
    ''' STATUS = ''.
    ''' </summary>
    Private Sub cbConStatus_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbConStatus.LostFocus
        Dim str_Query As String = ""
        Dim conStatus() As String
        conStatus = Split(cbConStatus.Text, "|")
        str_Query = " Select STATUS from container_status where STATUS = '" & Replace(conStatus(0), "'", "''") & "'"
        Call Set_Dropdown2(str_Query, "container_status", cbConStatus, "STATUS")
    End Sub

    ''' <summary>
    ''' Preloads the current shipper, consignee, notify and applicant values into the shared arrays
    ''' and opens the combined party dialog. Afterwards, if sCusCode is non-empty, it copies back
    ''' each party whose name slot is non-blank.
    ''' </summary>
    Private Sub btShipper_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btShipper.Click
        ' ReDim without Preserve creates fresh five-element arrays (indexes 0 to 4) and drops
        ' anything an earlier dialog left. Slot 4 is not set here.
        ReDim shp_array(4), con_array(4), not_array(4), app_array(4)
        ' These blanks are overwritten below. Slot 0 comes from the Cn combo, 1 from the name box,
        ' 2 from the _all box and 3 from the code box.
        shp_array(0) = ""
        shp_array(1) = ""
        shp_array(2) = ""
        shp_array(3) = ""
        con_array(0) = ""
        con_array(1) = ""
        con_array(2) = ""
        con_array(3) = ""
        not_array(0) = ""
        not_array(1) = ""
        not_array(2) = ""
        not_array(3) = ""
        app_array(0) = ""
        app_array(1) = ""
        app_array(2) = ""
        app_array(3) = ""

        shp_array(0) = cbShpCn.Text
        shp_array(1) = txShipper.Text
        shp_array(2) = txShipper_all.Text
        shp_array(3) = txShipperCode.Text

        con_array(0) = cbCneeCn.Text
        con_array(1) = txConsignee.Text
        con_array(2) = txCnee_all.Text
        con_array(3) = txConsigneeCode.Text

        not_array(0) = cbNotiCn.Text
        not_array(1) = txNotify.Text
        not_array(2) = txNotify_all.Text
        not_array(3) = txNotifyCode.Text

        app_array(0) = cbAppCn.Text
        app_array(1) = txApplicant.Text
        app_array(2) = txApplicant_all.Text
        app_array(3) = txApplicantCode.Text

        FrmMMAN_S_C_N_A_Pre.ShowDialog()

        ' sCusCode is not assigned in this method, so the copy-back depends on the value the
        ' dialog or an earlier party button left in it.
        If sCusCode <> "" Then
            ' A party is copied only when its name slot is non-blank after Trim, so clearing a
            ' name in the dialog does not clear the form fields.
            If Trim(shp_array(1)) <> "" Then
                txShipper.Text = shp_array(1)
                txShipperCode.Text = shp_array(3)
                cbShpCn.Text = shp_array(0)
                ' Only the shipper's full text is trimmed on the way back; the other three parties
                ' copy slot 2 as it is.
                txShipper_all.Text = Trim(shp_array(2))
            End If
            If Trim(con_array(1)) <> "" Then
                cbCneeCn.Text = con_array(0)
                txConsignee.Text = con_array(1)
                txCnee_all.Text = con_array(2)
                txConsigneeCode.Text = con_array(3)
            End If
            If Trim(not_array(1)) <> "" Then
                cbNotiCn.Text = not_array(0)
                txNotify.Text = not_array(1)
                txNotify_all.Text = not_array(2)
                txNotifyCode.Text = not_array(3)
            End If
            If Trim(app_array(1)) <> "" Then
                cbAppCn.Text = app_array(0)
                txApplicant.Text = app_array(1)
                txApplicant_all.Text = app_array(2)
                txApplicantCode.Text = app_array(3)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Passes the current consignee code in sCusCode, sets type "C" and makes sFlagcon the only
    ''' true flag, then opens Master_Customer. If sCusCode is non-empty afterwards, name, code and
    ''' the Cn combo are filled, with the name and Cn combo taken from con_array.
    ''' </summary>
    Private Sub btConsignee_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConsignee.Click
        sCusCode = txConsigneeCode.Text
        sCustype = "C"
        sEntryToCus = True
        sFlagshp = False
        sFlagcon = True
        sFlagnot = False
        sFlagapp = False
        Master_Customer.ShowDialog()
        If sCusCode <> "" Then
            txConsignee.Text = con_array(1)
            txConsigneeCode.Text = sCusCode
            cbCneeCn.Text = con_array(0)
            ' The full text is composed only when the box is blank, so text the user has edited is
            ' kept. It joins slots 1 to 6 and then 0, each trimmed, with single spaces. For
            ' example, name "ABC" and slot 2 "1 Road", with the other slots empty, give "ABC 1
            ' Road" followed by five spaces.
            If Trim(txCnee_all.Text) = "" Then
                txCnee_all.Text = Trim(con_array(1)) & " " & Trim(con_array(2)) & " " & Trim(con_array(3)) & " " _
                         & Trim(con_array(4)) & " " & Trim(con_array(5)) & " " & Trim(con_array(6)) _
                         & " " & Trim(con_array(0))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same exchange for the notify party: type "N", sFlagnot is the only true flag, and results
    ''' come from not_array.
    ''' </summary>
    Private Sub btNotify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNotify.Click
        sCusCode = txNotifyCode.Text
        sCustype = "N"
        sEntryToCus = True
        sFlagshp = False
        sFlagcon = False
        sFlagnot = True
        sFlagapp = False
        Master_Customer.ShowDialog()
        If sCusCode <> "" Then
            txNotify.Text = not_array(1)
            txNotifyCode.Text = sCusCode
            cbNotiCn.Text = not_array(0)
            ' Same blank-only rule and slot order as the consignee full text, built from
            ' not_array.
            If Trim(txNotify_all.Text) = "" Then
                txNotify_all.Text = Trim(not_array(1)) & " " & Trim(not_array(2)) & " " & Trim(not_array(3)) & " " _
                         & Trim(not_array(4)) & " " & Trim(not_array(5)) & " " & Trim(not_array(6)) _
                         & " " & Trim(not_array(0))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same exchange for the applicant: type "A", sFlagapp is the only true flag, and results come
    ''' from app_array.
    ''' </summary>
    Private Sub btApplicant_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btApplicant.Click
        sCusCode = txApplicantCode.Text
        sCustype = "A"
        sEntryToCus = True
        sFlagshp = False
        sFlagcon = False
        sFlagnot = False
        sFlagapp = True
        Master_Customer.ShowDialog()
        If sCusCode <> "" Then
            txApplicant.Text = app_array(1)
            txApplicantCode.Text = sCusCode
            cbAppCn.Text = app_array(0)
            ' Same blank-only rule and slot order as the consignee full text, built from
            ' app_array.
            If Trim(txApplicant_all.Text) = "" Then
                txApplicant_all.Text = Trim(app_array(1)) & " " & Trim(app_array(2)) & " " & Trim(app_array(3)) & " " _
                         & Trim(app_array(4)) & " " & Trim(app_array(5)) & " " & Trim(app_array(6)) _
                         & " " & Trim(app_array(0))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hands the goods text to frmRichTextBox through sGoods and keeps at most the first 512
    ''' characters of what comes back, so a 600-character edit is cut to 512.
    ''' </summary>
    Private Sub btGoods_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btGoods.Click
        sGoods = txGoods.Text
        frmRichTextBox.ShowDialog()
        txGoods.Text = Mid(sGoods, 1, 512)
    End Sub

    ''' <summary>
    ''' Same exchange for the marks text through sMark and frmMarkNo, also capped at 512 characters.
    ''' </summary>
    Private Sub btMark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btMark.Click
        sMark = txMarkNo.Text
        frmMarkNo.ShowDialog()
        txMarkNo.Text = Mid(sMark, 1, 512)
    End Sub

End Class
