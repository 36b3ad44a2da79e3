' Runs the lookup combo boxes and the delete button on the BL detail form, where most fields come
' in import (_im) and export (_ex) pairs. Opening a list fills the box from a reference table
' (callsign, RFPKG, unit, country, port_lodgement) through Set_Dropdown. For the vessel,
' package-unit, quantity-unit and shed boxes that already hold text, the current entry is looked
' up first so it can be reselected after the refill. Leaving a box reloads it with only the
' entered code through Set_Dropdown2. The Leave handlers also run a Validate* check, which empties
' the box and calls SelectAgain when it fails. Choosing a row in lsDetail loads it through
' SetDataToUI, and btDel removes the matching import and export rows, then clears the detail and
' reloads the grid.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Partial Public Class frmTranContBLDetail
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' There are two cases. With an empty box the list is only filled. Otherwise the current entry
    ''' is looked up through SetCursorDDL, the list is refilled, and the looked-up string is
    ''' searched among the new items so it can be reselected. Both query columns are the vessel
    ''' name, so the display text and the value are the same string.
    ''' </summary>
    Private Sub cbVessel_ex_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbVessel_ex.DropDown
        Dim sSql As String = ""
        If cbVessel_ex.Text = "" Then
            sSql = " Select vessel as Show,vessel  from callsign "
            Call Set_Dropdown(sSql, "callsign", cbVessel_ex, "Show", "vessel")
        Else
            sSql = " Select vessel as Show,vessel  from callsign "
            Dim idx As String = ""
            ' This branch looks up SelectedValue when an item is picked. Text that was typed
            ' without picking an item leaves SelectedValue as Nothing, and the typed Text is used
            ' instead.
            idx = SetCursorDDL(sSql, "callsign2", " Where vessel = '" & Replace(Convert.ToString(If(cbVessel_ex.SelectedValue, cbVessel_ex.Text)), "'", "''") & "'")
            ' The current entry is read into idx before this refill replaces the items, so the
            ' reselect step works from the user's entry.
            Call Set_Dropdown(sSql, "callsign", cbVessel_ex, "Show", "vessel")
            ' FindStringExact starts searching after the index given. With more than two items it
            ' starts after index 1, otherwise -1 searches from the first item. For example, with 5
            ' items the search begins at index 2, and with 2 items it begins at index 0.
            Dim z As Integer = cbVessel_ex.FindStringExact(idx, If(cbVessel_ex.Items.Count > 2, 1, -1))
            ' z is -1 when nothing matches. A match at index 0 also fails this test, so in both
            ' cases the box keeps whatever selection the refill left.
            If z > 0 Then
                cbVessel_ex.SelectedIndex = z
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same refill-and-reselect flow as cbVessel_ex_DropDown, for the import vessel box, with the
    ''' same SelectedValue-then-Text lookup.
    ''' </summary>
    Private Sub cbVessel_im_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbVessel_im.DropDown
        Dim sSql As String = ""
        If cbVessel_im.Text = "" Then
            sSql = " Select vessel as Show,vessel  from callsign "
            Call Set_Dropdown(sSql, "callsign", cbVessel_im, "Show", "vessel")
        Else
            sSql = " Select vessel as Show,vessel  from callsign "
            Dim idx As String = ""
            idx = SetCursorDDL(sSql, "callsign2", " Where vessel = '" & Replace(Convert.ToString(If(cbVessel_im.SelectedValue, cbVessel_im.Text)), "'", "''") & "'")
            Call Set_Dropdown(sSql, "callsign", cbVessel_im, "Show", "vessel")
            Dim z As Integer = cbVessel_im.FindStringExact(idx, If(cbVessel_im.Items.Count > 2, 1, -1))
            If z > 0 Then
                cbVessel_im.SelectedIndex = z
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every KeyDown handler here hands its own combo box and the key event to DDLshowlist; the
    ''' handlers differ only in which box they pass.
    ''' </summary>
    Private Sub cbVessel_ex_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbVessel_ex.KeyDown
        DDLshowlist(cbVessel_ex, e)
    End Sub

    Private Sub cbVessel_im_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbVessel_im.KeyDown
        DDLshowlist(cbVessel_im, e)
    End Sub

    Private Sub cbGUnit_ex_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbGUnit_ex.KeyDown
        DDLshowlist(cbGUnit_ex, e)
    End Sub

    Private Sub cbGUnit_im_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbGUnit_im.KeyDown
        DDLshowlist(cbGUnit_im, e)
    End Sub

    Private Sub cbNUnit_ex_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbNUnit_ex.KeyDown
        DDLshowlist(cbNUnit_ex, e)
    End Sub

    Private Sub cbNUnit_im_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbNUnit_im.KeyDown
        DDLshowlist(cbNUnit_im, e)
    End Sub

    ''' <summary>
    ''' Package units come from RFPKG, shown as "code | name" with G_UNITC as the value column.
    ''' Unlike the vessel boxes, the lookup uses Text only, so the WHERE clause compares G_UNITC
    ''' with whatever string the box is showing.
    ''' </summary>
    Private Sub cbPUnit_ex_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPUnit_ex.DropDown
        Dim sSql As String = ""
        If cbPUnit_ex.Text = "" Then
            sSql = " Select G_UNITC+' | '+G_UNITN as Show,G_UNITC  from RFPKG "
            Call Set_Dropdown(sSql, "unit", cbPUnit_ex, "Show", "G_UNITC")
        Else
            sSql = " Select G_UNITC+' | '+G_UNITN as Show,G_UNITC  from RFPKG "
            Dim idx As String = ""
            ' Single quotes in the text are doubled so the value stays inside the quoted SQL
            ' literal; O'X becomes O''X.
            idx = SetCursorDDL(sSql, "unit_", " Where G_UNITC = '" & Replace(cbPUnit_ex.Text, "'", "''") & "'")
            Call Set_Dropdown(sSql, "unit", cbPUnit_ex, "Show", "G_UNITC")
            Dim z As Integer = cbPUnit_ex.FindStringExact(idx, If(cbPUnit_ex.Items.Count > 2, 1, -1))
            If z > 0 Then
                cbPUnit_ex.SelectedIndex = z
            End If
        End If
    End Sub

    Private Sub cbPUnit_ex_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbPUnit_ex.KeyDown
        DDLshowlist(cbPUnit_ex, e)
    End Sub

    ''' <summary>
    ''' Splitting on "|" keeps the code part of "code | name" text. For "KG | KILOGRAM", act(0) is
    ''' "KG " with its trailing space, and that untrimmed value goes into the query. Text with no
    ''' "|" is used whole.
    ''' </summary>
    Private Sub cbPUnit_ex_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPUnit_ex.Leave
        Dim act() As String
        Dim sSql As String = ""
        If cbPUnit_ex.Text <> "" Then
            act = Split(cbPUnit_ex.Text, "|")
            sSql = " Select G_UNITC from RFPKG where G_UNITC = '" & Replace(act(0), "'", "''") & "'"
            ' Set_Dropdown2 is given a query that matches only the entered code, with G_UNITC as
            ' its single column.
            Call Set_Dropdown2(sSql, "unit", cbPUnit_ex, "G_UNITC")

            ' ValidatePack receives the full box text rather than act(0), and that text is read
            ' after Set_Dropdown2 has run.
            If ValidatePack(cbPUnit_ex.Text) = True Then

            Else
                MessageBox.Show("ไม่พบ Package Unit นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
                ' The box is emptied before SelectAgain. If LostFocus runs afterwards, it sees
                ' empty text and skips its reload.
                cbPUnit_ex.Text = ""
                SelectAgain(cbPUnit_ex)
            End If
        Else

        End If
    End Sub

    ''' <summary>
    ''' Repeats the Set_Dropdown2 reload from the Leave handler, without validation. When focus
    ''' moves by keyboard, Leave fires before LostFocus; when it moves by mouse or Focus(),
    ''' LostFocus fires first, so this reload can come before the validation.
    ''' </summary>
    Private Sub cbPUnit_ex_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPUnit_ex.LostFocus
        Dim act() As String
        Dim sSql As String = ""
        If cbPUnit_ex.Text <> "" Then
            act = Split(cbPUnit_ex.Text, "|")
            sSql = " Select G_UNITC from RFPKG where G_UNITC = '" & Replace(act(0), "'", "''") & "'"
            Call Set_Dropdown2(sSql, "unit", cbPUnit_ex, "G_UNITC")
        End If
    End Sub

    ''' <summary>
    ''' Import counterpart of cbPUnit_ex_DropDown; it also looks up by Text only.
    ''' </summary>
    Private Sub cbPUnit_im_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPUnit_im.DropDown
        Dim sSql As String = ""
        If cbPUnit_im.Text = "" Then
            sSql = " Select G_UNITC+' | '+G_UNITN as Show,G_UNITC  from RFPKG "
            Call Set_Dropdown(sSql, "unit", cbPUnit_im, "Show", "G_UNITC")
        Else
            sSql = " Select G_UNITC+' | '+G_UNITN as Show,G_UNITC  from RFPKG "
            Dim idx As String = ""
            idx = SetCursorDDL(sSql, "unit_", " Where G_UNITC = '" & Replace(cbPUnit_im.Text, "'", "''") & "'")
            Call Set_Dropdown(sSql, "unit", cbPUnit_im, "Show", "G_UNITC")
            Dim z As Integer = cbPUnit_im.FindStringExact(idx, If(cbPUnit_im.Items.Count > 2, 1, -1))
            If z > 0 Then
                cbPUnit_im.SelectedIndex = z
            End If
        End If
    End Sub

    Private Sub cbPUnit_im_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbPUnit_im.KeyDown
        DDLshowlist(cbPUnit_im, e)
    End Sub

    ''' <summary>
    ''' Same split, reload and ValidatePack check as cbPUnit_ex_Leave, applied to the import package
    ''' unit.
    ''' </summary>
    Private Sub cbPUnit_im_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPUnit_im.Leave
        Dim act() As String
        Dim sSql As String = ""
        If cbPUnit_im.Text <> "" Then
            act = Split(cbPUnit_im.Text, "|")
            sSql = " Select G_UNITC from RFPKG where G_UNITC = '" & Replace(act(0), "'", "''") & "'"
            Call Set_Dropdown2(sSql, "unit", cbPUnit_im, "G_UNITC")

            If ValidatePack(cbPUnit_im.Text) = True Then

            Else
                MessageBox.Show("ไม่พบ Package Unit นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
                cbPUnit_im.Text = ""
                SelectAgain(cbPUnit_im)
            End If
        Else

        End If
    End Sub

    ''' <summary>
    ''' Unvalidated reload for the import package unit, with the same empty-text skip as the export
    ''' side.
    ''' </summary>
    Private Sub cbPUnit_im_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPUnit_im.LostFocus
        Dim act() As String
        Dim sSql As String = ""
        If cbPUnit_im.Text <> "" Then
            act = Split(cbPUnit_im.Text, "|")
            sSql = " Select G_UNITC from RFPKG where G_UNITC = '" & Replace(act(0), "'", "''") & "'"
            Call Set_Dropdown2(sSql, "unit", cbPUnit_im, "G_UNITC")
        End If
    End Sub

    ''' <summary>
    ''' Quantity units come from the unit table rather than RFPKG and are keyed on unit_code.
    ''' Otherwise the flow matches the package-unit drop-downs.
    ''' </summary>
    Private Sub cbQUnit_ex_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbQUnit_ex.DropDown
        Dim sSql As String = ""
        If cbQUnit_ex.Text = "" Then
            sSql = " Select unit_code+' | '+unit_name as Show,unit_code  from unit "
            Call Set_Dropdown(sSql, "unit", cbQUnit_ex, "Show", "unit_code")
        Else
            sSql = " Select unit_code+' | '+unit_name as Show,unit_code  from unit "
            Dim idx As String = ""
            idx = SetCursorDDL(sSql, "unit_", " Where unit_code = '" & Replace(cbQUnit_ex.Text, "'", "''") & "'")
            Call Set_Dropdown(sSql, "unit", cbQUnit_ex, "Show", "unit_code")
            Dim z As Integer = cbQUnit_ex.FindStringExact(idx, If(cbQUnit_ex.Items.Count > 2, 1, -1))
            If z > 0 Then
                cbQUnit_ex.SelectedIndex = z
            End If
        End If
    End Sub

    Private Sub cbQUnit_ex_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbQUnit_ex.KeyDown
        DDLshowlist(cbQUnit_ex, e)
    End Sub

    ''' <summary>
    ''' ValidateUnit is the check here. As with packages, it receives the whole text rather than the
    ''' split code.
    ''' </summary>
    Private Sub cbQUnit_ex_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbQUnit_ex.Leave
        Dim act() As String
        Dim sSql As String = ""
        If cbQUnit_ex.Text <> "" Then
            act = Split(cbQUnit_ex.Text, "|")
            sSql = " Select unit_code from unit where unit_code = '" & Replace(act(0), "'", "''") & "'"
            Call Set_Dropdown2(sSql, "unit", cbQUnit_ex, "unit_code")

            If ValidateUnit(cbQUnit_ex.Text) = True Then

            Else
                MessageBox.Show("ไม่พบ QTY Unit นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
                cbQUnit_ex.Text = ""
                SelectAgain(cbQUnit_ex)
            End If
        Else

        End If
    End Sub

    ''' <summary>
    ''' Reloads the quantity unit without validating; empty text skips the query.
    ''' </summary>
    Private Sub cbQUnit_ex_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbQUnit_ex.LostFocus
        Dim act() As String
        Dim sSql As String = ""
        If cbQUnit_ex.Text <> "" Then
            act = Split(cbQUnit_ex.Text, "|")
            sSql = " Select unit_code from unit where unit_code = '" & Replace(act(0), "'", "''") & "'"
            Call Set_Dropdown2(sSql, "unit", cbQUnit_ex, "unit_code")
        End If
    End Sub

    ''' <summary>
    ''' Import quantity-unit drop-down, looked up by Text only, like its export counterpart.
    ''' </summary>
    Private Sub cbQUnit_im_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbQUnit_im.DropDown
        Dim sSql As String = ""
        If cbQUnit_im.Text = "" Then
            sSql = " Select unit_code+' | '+unit_name as Show,unit_code  from unit "
            Call Set_Dropdown(sSql, "unit", cbQUnit_im, "Show", "unit_code")
        Else
            sSql = " Select unit_code+' | '+unit_name as Show,unit_code  from unit "
            Dim idx As String = ""
            idx = SetCursorDDL(sSql, "unit_", " Where unit_code = '" & Replace(cbQUnit_im.Text, "'", "''") & "'")
            Call Set_Dropdown(sSql, "unit", cbQUnit_im, "Show", "unit_code")
            Dim z As Integer = cbQUnit_im.FindStringExact(idx, If(cbQUnit_im.Items.Count > 2, 1, -1))
            If z > 0 Then
                cbQUnit_im.SelectedIndex = z
            End If
        End If
    End Sub

    Private Sub cbQUnit_im_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbQUnit_im.KeyDown
        DDLshowlist(cbQUnit_im, e)
    End Sub

    ''' <summary>
    ''' Same reload-then-ValidateUnit sequence as cbQUnit_ex_Leave.
    ''' </summary>
    Private Sub cbQUnit_im_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbQUnit_im.Leave
        Dim act() As String
        Dim sSql As String = ""
        If cbQUnit_im.Text <> "" Then
            act = Split(cbQUnit_im.Text, "|")
            sSql = " Select unit_code from unit where unit_code = '" & Replace(act(0), "'", "''") & "'"
            Call Set_Dropdown2(sSql, "unit", cbQUnit_im, "unit_code")

            If ValidateUnit(cbQUnit_im.Text) = True Then

            Else
                MessageBox.Show("ไม่พบ QTY Unit นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
                cbQUnit_im.Text = ""
                SelectAgain(cbQUnit_im)
            End If
        Else

        End If
    End Sub

    ''' <summary>
    ''' Unvalidated reload for the import quantity unit.
    ''' </summary>
    Private Sub cbQUnit_im_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbQUnit_im.LostFocus
        Dim act() As String
        Dim sSql As String = ""
        If cbQUnit_im.Text <> "" Then
            act = Split(cbQUnit_im.Text, "|")
            sSql = " Select unit_code from unit where unit_code = '" & Replace(act(0), "'", "''") & "'"
            Call Set_Dropdown2(sSql, "unit", cbQUnit_im, "unit_code")
        End If
    End Sub

    ''' <summary>
    ''' Country boxes always reload the full list ordered by country_code. Unlike the other
    ''' drop-downs, they do not try to reselect the current entry. The query lists the code column
    ''' before the show column, and the display and value columns are named explicitly in the call.
    ''' </summary>
    Private Sub cbOrigin_im_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOrigin_im.DropDown
        Dim sSql As String = " Select country_code,country_code +' | '+country_name as show from country order by country_code"
        Call Set_Dropdown(sSql, "tblFac", cbOrigin_im, "show", "country_code")
    End Sub

    Private Sub cbOrigin_im_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbOrigin_im.KeyDown
        DDLshowlist(cbOrigin_im, e)
    End Sub

    ''' <summary>
    ''' Microsoft.VisualBasic.Split returns a one-element array holding an empty string when the
    ''' text is empty. So act.Length &gt; 0 always holds here, and the empty case is caught by the
    ''' act(0) = "" test.
    ''' </summary>
    Private Sub cbOrigin_im_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOrigin_im.Leave
        Dim act() As String
        Dim sSql As String = ""
        act = Split(cbOrigin_im.Text, "|")
        If act.Length > 0 Then
            If act(0) = "" Then

            Else
                ' The check trims and upper-cases the code, but the query below uses act(0) as
                ' split. For example, "th | Thailand" is validated as "TH", while the query
                ' compares country_code with "th ".
                If Validatecountry(Trim(UCase(act(0)))) = True Then

                Else
                    MessageBox.Show("ไม่พบประเทศนี้ในระบบกรุณาป้อนใหม่", "Warning!!")
                    cbOrigin_im.Text = ""
                    SelectAgain(cbOrigin_im)
                    ' Exit Sub skips the Set_Dropdown2 reload, so the box stays empty after a
                    ' failed check.
                    Exit Sub
                End If
                ' Unlike the unit and shed reloads, this query selects every column of country,
                ' and country_code is named as the value column.
                sSql = " Select * from country where country_code = '" & Replace(act(0), "'", "''") & "'"
                Call Set_Dropdown2(sSql, "CountryCode", cbOrigin_im, "country_code")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reloads without validating. An empty or cleared box reaches the empty act(0) branch and runs
    ''' no query.
    ''' </summary>
    Private Sub cbOrigin_im_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOrigin_im.LostFocus
        Dim act() As String
        Dim sSql As String = ""
        act = Split(cbOrigin_im.Text, "|")
        If act.Length > 0 Then
            If act(0) = "" Then

            Else
                sSql = " Select * from country where country_code = '" & Replace(act(0), "'", "''") & "'"
                Call Set_Dropdown2(sSql, "CountryCode", cbOrigin_im, "country_code")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Consignment country uses the same full country list as cbOrigin_im_DropDown.
    ''' </summary>
    Private Sub cbConsignment_im_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbConsignment_im.DropDown
        Dim sSql As String = " Select country_code,country_code +' | '+country_name as show from country order by country_code"
        Call Set_Dropdown(sSql, "tblFac", cbConsignment_im, "show", "country_code")
    End Sub

    Private Sub cbConsignment_im_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbConsignment_im.KeyDown
        DDLshowlist(cbConsignment_im, e)
    End Sub

    ''' <summary>
    ''' Same validate-then-reload steps as cbOrigin_im_Leave; a failed check clears the box and
    ''' exits before the reload.
    ''' </summary>
    Private Sub cbConsignment_im_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbConsignment_im.Leave
        Dim act() As String
        Dim sSql As String = ""
        act = Split(cbConsignment_im.Text, "|")
        If act.Length > 0 Then
            If act(0) = "" Then

            Else
                If Validatecountry(Trim(UCase(act(0)))) = True Then

                Else
                    MessageBox.Show("ไม่พบประเทศนี้ในระบบกรุณาป้อนใหม่", "Warning!!")
                    cbConsignment_im.Text = ""
                    SelectAgain(cbConsignment_im)
                    Exit Sub
                End If
                sSql = " Select * from country where country_code = '" & Replace(act(0), "'", "''") & "'"
                Call Set_Dropdown2(sSql, "CountryCode", cbConsignment_im, "country_code")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unvalidated reload for the consignment country; empty text runs no query.
    ''' </summary>
    Private Sub cbConsignment_im_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbConsignment_im.LostFocus
        Dim act() As String
        Dim sSql As String = ""
        act = Split(cbConsignment_im.Text, "|")
        If act.Length > 0 Then
            If act(0) = "" Then

            Else
                sSql = " Select * from country where country_code = '" & Replace(act(0), "'", "''") & "'"
                Call Set_Dropdown2(sSql, "CountryCode", cbConsignment_im, "country_code")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Purchase country on the export side uses the same full country list.
    ''' </summary>
    Private Sub cbPurchase_ex_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPurchase_ex.DropDown
        Dim sSql As String = " Select country_code,country_code +' | '+country_name as show from country order by country_code"
        Call Set_Dropdown(sSql, "tblFac", cbPurchase_ex, "show", "country_code")
    End Sub

    Private Sub cbPurchase_ex_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbPurchase_ex.KeyDown
        DDLshowlist(cbPurchase_ex, e)
    End Sub

    ''' <summary>
    ''' Same validate-then-reload steps as the import country boxes.
    ''' </summary>
    Private Sub cbPurchase_ex_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPurchase_ex.Leave
        Dim act() As String
        Dim sSql As String = ""
        act = Split(cbPurchase_ex.Text, "|")
        If act.Length > 0 Then
            If act(0) = "" Then

            Else
                If Validatecountry(Trim(UCase(act(0)))) = True Then

                Else
                    MessageBox.Show("ไม่พบประเทศนี้ในระบบกรุณาป้อนใหม่", "Warning!!")
                    cbPurchase_ex.Text = ""
                    SelectAgain(cbPurchase_ex)
                    Exit Sub
                End If
                sSql = " Select * from country where country_code = '" & Replace(act(0), "'", "''") & "'"
                Call Set_Dropdown2(sSql, "CountryCode", cbPurchase_ex, "country_code")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unvalidated reload for the purchase country.
    ''' </summary>
    Private Sub cbPurchase_ex_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPurchase_ex.LostFocus
        Dim act() As String
        Dim sSql As String = ""
        act = Split(cbPurchase_ex.Text, "|")
        If act.Length > 0 Then
            If act(0) = "" Then

            Else
                sSql = " Select * from country where country_code = '" & Replace(act(0), "'", "''") & "'"
                Call Set_Dropdown2(sSql, "CountryCode", cbPurchase_ex, "country_code")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Destination country uses the same country list as the other three country boxes.
    ''' </summary>
    Private Sub cbDestination_ex_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDestination_ex.DropDown
        Dim sSql As String = " Select country_code,country_code +' | '+country_name as show from country order by country_code"
        Call Set_Dropdown(sSql, "tblFac", cbDestination_ex, "show", "country_code")
    End Sub

    Private Sub cbDestination_ex_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbDestination_ex.KeyDown
        DDLshowlist(cbDestination_ex, e)
    End Sub

    ''' <summary>
    ''' Validate-then-reload for the destination country; a failure empties the box and calls
    ''' SelectAgain.
    ''' </summary>
    Private Sub cbDestination_ex_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDestination_ex.Leave
        Dim act() As String
        Dim sSql As String = ""
        act = Split(cbDestination_ex.Text, "|")
        If act.Length > 0 Then
            If act(0) = "" Then

            Else
                If Validatecountry(Trim(UCase(act(0)))) = True Then

                Else
                    MessageBox.Show("ไม่พบประเทศนี้ในระบบกรุณาป้อนใหม่", "Warning!!")
                    cbDestination_ex.Text = ""
                    SelectAgain(cbDestination_ex)
                    Exit Sub
                End If
                sSql = " Select * from country where country_code = '" & Replace(act(0), "'", "''") & "'"
                Call Set_Dropdown2(sSql, "CountryCode", cbDestination_ex, "country_code")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unvalidated reload for the destination country.
    ''' </summary>
    Private Sub cbDestination_ex_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDestination_ex.LostFocus
        Dim act() As String
        Dim sSql As String = ""
        act = Split(cbDestination_ex.Text, "|")
        If act.Length > 0 Then
            If act(0) = "" Then

            Else
                sSql = " Select * from country where country_code = '" & Replace(act(0), "'", "''") & "'"
                Call Set_Dropdown2(sSql, "CountryCode", cbDestination_ex, "country_code")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sheds are port_lodgement rows, shown as "code | name". The lookup here uses Text only,
    ''' unlike cbShed_im.
    ''' </summary>
    Private Sub cbShed_ex_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed_ex.DropDown
        Dim sSql As String = ""
        If cbShed_ex.Text = "" Then
            sSql = " Select lodgement_code+' | '+lodgement_name as Show,lodgement_code  from port_lodgement "
            Call Set_Dropdown(sSql, "port_lodgement", cbShed_ex, "Show", "lodgement_code")
        Else
            sSql = " Select lodgement_code+' | '+lodgement_name  as Show,lodgement_code  from port_lodgement "
            Dim idx As String = ""
            idx = SetCursorDDL(sSql, "shed", " Where lodgement_code = '" & Replace(cbShed_ex.Text, "'", "''") & "'")
            Call Set_Dropdown(sSql, "port_lodgement", cbShed_ex, "Show", "lodgement_code")
            Dim z As Integer = cbShed_ex.FindStringExact(idx, If(cbShed_ex.Items.Count > 2, 1, -1))
            If z > 0 Then
                cbShed_ex.SelectedIndex = z
            End If
        End If
    End Sub

    Private Sub cbShed_ex_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbShed_ex.KeyDown
        DDLshowlist(cbShed_ex, e)
    End Sub

    ''' <summary>
    ''' ValidateShed receives the whole text after the reload. A failure empties the box and calls
    ''' SelectAgain.
    ''' </summary>
    Private Sub cbShed_ex_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed_ex.Leave
        Dim act() As String
        Dim sSql As String = ""
        If cbShed_ex.Text <> "" Then
            act = Split(cbShed_ex.Text, "|")
            sSql = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(act(0), "'", "''") & "'"
            Call Set_Dropdown2(sSql, "port_lodgement", cbShed_ex, "lodgement_code")

            If ValidateShed(cbShed_ex.Text) = True Then

            Else
                MessageBox.Show("ไม่พบ Shed No นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
                cbShed_ex.Text = ""
                SelectAgain(cbShed_ex)
            End If
        Else

        End If
    End Sub

    ''' <summary>
    ''' Unvalidated shed reload; it skips empty text, including text just cleared by the Leave
    ''' check.
    ''' </summary>
    Private Sub cbShed_ex_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed_ex.LostFocus
        Dim act() As String
        Dim sSql As String = ""
        If cbShed_ex.Text <> "" Then
            act = Split(cbShed_ex.Text, "|")
            sSql = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(act(0), "'", "''") & "'"
            Call Set_Dropdown2(sSql, "port_lodgement", cbShed_ex, "lodgement_code")
        End If
    End Sub

    ''' <summary>
    ''' Import shed drop-down, with the same refill-and-reselect steps as cbShed_ex_DropDown.
    ''' </summary>
    Private Sub cbShed_im_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed_im.DropDown
        Dim sSql As String = ""
        If cbShed_im.Text = "" Then
            sSql = " Select lodgement_code+' | '+lodgement_name as Show,lodgement_code  from port_lodgement "
            Call Set_Dropdown(sSql, "port_lodgement", cbShed_im, "Show", "lodgement_code")
        Else
            sSql = " Select lodgement_code+' | '+lodgement_name  as Show,lodgement_code  from port_lodgement "
            Dim idx As String = ""
            ' This box looks up the current shed by SelectedValue, while cbShed_ex uses Text. Like
            ' the vessel boxes, it falls back to Text when no item is selected.
            idx = SetCursorDDL(sSql, "shed", " Where lodgement_code = '" & Replace(Convert.ToString(If(cbShed_im.SelectedValue, cbShed_im.Text)), "'", "''") & "'")
            Call Set_Dropdown(sSql, "port_lodgement", cbShed_im, "Show", "lodgement_code")
            Dim z As Integer = cbShed_im.FindStringExact(idx, If(cbShed_im.Items.Count > 2, 1, -1))
            If z > 0 Then
                cbShed_im.SelectedIndex = z
            End If
        End If
    End Sub

    Private Sub cbShed_im_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbShed_im.KeyDown
        DDLshowlist(cbShed_im, e)
    End Sub

    ''' <summary>
    ''' Same reload and ValidateShed check as cbShed_ex_Leave.
    ''' </summary>
    Private Sub cbShed_im_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed_im.Leave
        Dim act() As String
        Dim sSql As String = ""
        If cbShed_im.Text <> "" Then
            act = Split(cbShed_im.Text, "|")
            sSql = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(act(0), "'", "''") & "'"
            Call Set_Dropdown2(sSql, "port_lodgement", cbShed_im, "lodgement_code")

            If ValidateShed(cbShed_im.Text) = True Then

            Else
                MessageBox.Show("ไม่พบ Shed No นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
                cbShed_im.Text = ""
                SelectAgain(cbShed_im)
            End If
        Else

        End If
    End Sub

    ''' <summary>
    ''' Unvalidated reload for the import shed.
    ''' </summary>
    Private Sub cbShed_im_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed_im.LostFocus
        Dim act() As String
        Dim sSql As String = ""
        If cbShed_im.Text <> "" Then
            act = Split(cbShed_im.Text, "|")
            sSql = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(act(0), "'", "''") & "'"
            Call Set_Dropdown2(sSql, "port_lodgement", cbShed_im, "lodgement_code")
        End If
    End Sub

    ''' <summary>
    ''' Adding a record only empties the detail area through emptyDetail; nothing is written to the
    ''' database here.
    ''' </summary>
    Private Sub btAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAdd.Click
        emptyDetail()
    End Sub

    ''' <summary>
    ''' SubItems(10) and SubItems(11) of the first selected row supply mDecNo and mSeq, which go to
    ''' SetDataToUI with the form's sReferenceNo and sItemNo. Each row needs at least 12 sub-items,
    ''' or the index throws.
    ''' </summary>
    Private Sub lsDetail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsDetail.Click
        If lsDetail.SelectedItems.Count > 0 Then
            Dim mSeq As String
            Dim mDecNo As String
            mDecNo = lsDetail.SelectedItems.Item(0).SubItems(10).Text
            mSeq = lsDetail.SelectedItems.Item(0).SubItems(11).Text
            Call SetDataToUI(sReferenceNo, sItemNo, mDecNo, mSeq)
        End If
    End Sub

    ''' <summary>
    ''' ItemSelectionChanged is raised for deselection as well as selection, and e.IsSelected is not
    ''' checked here, so a row losing its selection is also loaded. Together with lsDetail_Click,
    ''' one mouse pick can call SetDataToUI more than once.
    ''' </summary>
    Private Sub lsDetail_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lsDetail.ItemSelectionChanged
        ' The count test guards an empty list. e.ItemIndex names the row whose state changed,
        ' which is not necessarily a selected row.
        If lsDetail.Items.Count > 0 Then
            Dim mDecNo As String
            Dim mSeq As String
            mDecNo = lsDetail.Items(e.ItemIndex).SubItems(10).Text
            mSeq = lsDetail.Items(e.ItemIndex).SubItems(11).Text
            Call SetDataToUI(sReferenceNo, sItemNo, mDecNo, mSeq)
        End If
    End Sub

    ''' <summary>
    ''' Deletes one import row and one export row that share sReferenceNo and sItemNo, each matched
    ''' by its own sequence text box. The confirmation shows only the import BL number.
    ''' </summary>
    Private Sub btDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDel.Click
        If lsDetail.SelectedItems.Count <= 0 Then
            MsgBox("กรุณาเลือก BL Record ก่อนทำการ Delete")
            Exit Sub
        Else
            Dim myResult As DialogResult = MessageBox.Show("ต้องการลบ BL No. : " _
                & txBLNo_im.Text & " ใช่ไหม  [Yes/No] ?", "Warning !!!", _
                MessageBoxButtons.YesNo)
            If myResult = DialogResult.Yes Then
                Dim sSql As String = ""
                ' The connection is kept in the shared SqlConn field and is closed on both the
                ' success path and the exception path.
                SqlConn = Conn.OpenConnection("")
                Try

                    ' Seq is taken from txSeq_im, not from the list selection, so the row removed
                    ' is whatever sequence that box holds.
                    sSql = "Delete From tgds_imp_edi where ReferenceNo = '" & _
                    Replace(sReferenceNo, "'", "''") & "' and tship_dec_no = '" & _
                    Replace(sItemNo, "'", "''") & "' and Seq = '" & Replace(txSeq_im.Text, "'", "''") & "'"
                    Call Conn.Update_Insert_Delete_Data(sSql, SqlConn)

                    ' Runs only if the import delete did not throw. An exception there skips this
                    ' statement and goes straight to the Catch.
                    sSql = "Delete From tgds_exp_edi where ReferenceNo = '" & _
                    Replace(sReferenceNo, "'", "''") & "' and tship_dec_no = '" & _
                    Replace(sItemNo, "'", "''") & "' and Seq = '" & Replace(txSeq_ex.Text, "'", "''") & "'"
                    Call Conn.Update_Insert_Delete_Data(sSql, SqlConn)
                    MsgBox("Delete Success")
                    ' The detail is emptied and the grid reloaded before the connection is closed,
                    ' all inside the Try, so a failure in these steps also reaches the Catch
                    ' message.
                    Call emptyDetail()
                    Call Set_DataGrid(sReferenceNo, sItemNo)
                    Call Conn.CloseConnection(SqlConn)
                Catch ex As Exception
                    ' ex.ToString puts the exception type, message and stack trace into the
                    ' message box.
                    MsgBox("Delete Unsuccess : " & ex.ToString)
                    Call Conn.CloseConnection(SqlConn)
                End Try
            End If
        End If
    End Sub

End Class
