' Handles the lookup combo boxes and the delete path for an item's import and export detail rows.
' Each lookup box (package unit, quantity unit, country and shed, in import and export copies)
' follows the same cycle. DropDown fills the list from its table as "code | name" text, and
' KeyDown hands keys to DDLshowlist. Leave looks up the typed code and rejects unknown codes by
' emptying the box and calling SelectAgain, and LostFocus repeats the lookup without the check.
' Because WinForms raises Leave before LostFocus, a box that Leave has emptied is skipped by
' LostFocus. Selecting or clicking a row in lsDetail passes that row's sequence numbers, with the
' form-level sReferenceNo and sItemNo, to SetDataToUI; the delete button removes the matching
' import and export rows and reloads the grid.
Partial Public Class frmDetailItem
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' DDLshowlist receives the key events of each lookup box; the same one-line KeyDown handler
    ''' appears for every box below.
    ''' </summary>
    Private Sub cbNUnit_im_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbNUnit_im.KeyDown
        DDLshowlist(cbNUnit_im, e)
    End Sub

    ''' <summary>
    ''' Fills the export package-unit list. With an empty box it only loads the full list; otherwise
    ''' it also tries to reselect the typed code after the reload.
    ''' </summary>
    Private Sub cbPUnit_ex_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPUnit_ex.DropDown
        Dim Sqlt As String = ""
        If (cbPUnit_ex.Text = "") Then

            ' Show has the form "code | name", so a code KG named Kilogram appears as "KG |
            ' Kilogram". The Leave and LostFocus handlers split on the bar to get the code back.
            Sqlt = " Select G_UNITC+' | '+G_UNITN as Show,G_UNITC  from RFPKG "

            ' With an empty box there is nothing to locate, so the list is loaded with no
            ' selection step.
            Call Set_Dropdown(Sqlt, "unit", cbPUnit_ex, "Show", "G_UNITC")
        Else
            ' The base query is the same as in the empty case; SetCursorDDL receives it together
            ' with a separate WHERE clause built from the code part of the text.
            Sqlt = " Select G_UNITC+' | '+G_UNITN as Show,G_UNITC  from RFPKG "

            Dim a As String = ""
            Dim b As Integer
            ' Every value placed in a SQL literal in this form has its single quotes doubled so it
            ' stays inside the quotes, e.g. O'K becomes 'O''K'. Here only the part before the bar
            ' goes into the WHERE clause.
            a = SetCursorDDL(Sqlt, "unit_", " Where G_UNITC = '" & Replace(Split(cbPUnit_ex.Text, "|")(0), "'", "''") & "'")
            ' The list is reloaded after the lookup, so the search on the next line runs over the
            ' fresh items.
            Call Set_Dropdown(Sqlt, "unit", cbPUnit_ex, "Show", "G_UNITC")
            ' FindStringExact ignores case. A start index of 1 makes the search begin at item 2
            ' when there are more than two items, so with 5 items the first two are not searched.
            ' With 2 or fewer items, -1 searches from item 0.
            b = cbPUnit_ex.FindStringExact(a, If(cbPUnit_ex.Items.Count > 2, 1, -1))
            ' Only an index above 0 is applied, so a match at item 0, or no match (-1), leaves the
            ' selection as the reload left it.
            If (b > 0) Then
                cbPUnit_ex.SelectedIndex = b
            End If

        End If
    End Sub

    Private Sub cbPUnit_ex_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbPUnit_ex.KeyDown
        DDLshowlist(cbPUnit_ex, e)
    End Sub

    ''' <summary>
    ''' Checks a typed export package unit when the box loses focus. An empty box is accepted
    ''' without any lookup.
    ''' </summary>
    Private Sub cbPUnit_ex_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPUnit_ex.Leave
        Dim ss() As String
        Dim Sql As String = ""
        If (cbPUnit_ex.Text <> "") Then
            ss = Split(cbPUnit_ex.Text, "|")
            ' The code part keeps any space before the bar, so "KG | Kilogram" gives "KG ".
            Sql = " Select G_UNITC from RFPKG where G_UNITC = '" & Replace(ss(0), "'", "''") & "'"

            ' Set_Dropdown2 runs before the check, so ValidatePack sees the box text as that call
            ' leaves it.
            Call Set_Dropdown2(Sql, "unit", cbPUnit_ex, "G_UNITC")
            ' ValidatePack receives the whole Text, not the split code.
            If ValidatePack(cbPUnit_ex.Text) = True Then
            Else
                ' On failure the warning is shown, the box is emptied and SelectAgain is called
                ' with it. The empty text then makes the LostFocus handler skip its lookup.
                MessageBox.Show("ไม่พบ Package Unit นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
                cbPUnit_ex.Text = ""
                SelectAgain(cbPUnit_ex)
            End If
        Else

        End If
    End Sub

    ''' <summary>
    ''' Repeats the Leave lookup without validation. It runs after Leave, so a box that Leave
    ''' emptied is skipped here.
    ''' </summary>
    Private Sub cbPUnit_ex_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPUnit_ex.LostFocus
        Dim ss() As String
        Dim Sql As String = ""
        If (cbPUnit_ex.Text <> "") Then
            ss = Split(cbPUnit_ex.Text, "|")
            Sql = " Select G_UNITC from RFPKG where G_UNITC = '" & Replace(ss(0), "'", "''") & "'"
            Call Set_Dropdown2(Sql, "unit", cbPUnit_ex, "G_UNITC")
        End If
    End Sub

    ''' <summary>
    ''' Import copy of the export package-unit dropdown, using the same query, the same "unit_"
    ''' lookup key and the same selection rule.
    ''' </summary>
    Private Sub cbPUnit_im_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPUnit_im.DropDown
        Dim Sqlt As String = ""
        If (cbPUnit_im.Text = "") Then
            Sqlt = " Select G_UNITC+' | '+G_UNITN as Show,G_UNITC  from RFPKG "
            Call Set_Dropdown(Sqlt, "unit", cbPUnit_im, "Show", "G_UNITC")
        Else
            Sqlt = " Select G_UNITC+' | '+G_UNITN as Show,G_UNITC  from RFPKG "

            Dim a As String = ""
            Dim b As Integer
            a = SetCursorDDL(Sqlt, "unit_", " Where G_UNITC = '" & Replace(Split(cbPUnit_im.Text, "|")(0), "'", "''") & "'")
            Call Set_Dropdown(Sqlt, "unit", cbPUnit_im, "Show", "G_UNITC")
            ' Same rule as the export box: start at 1 when there are more than two items,
            ' otherwise -1, and select only an index above 0.
            b = cbPUnit_im.FindStringExact(a, If(cbPUnit_im.Items.Count > 2, 1, -1))
            If (b > 0) Then
                cbPUnit_im.SelectedIndex = b
            End If

        End If
    End Sub

    Private Sub cbPUnit_im_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbPUnit_im.KeyDown
        DDLshowlist(cbPUnit_im, e)
    End Sub

    ''' <summary>
    ''' Import package-unit check, identical to the export one: lookup first, then ValidatePack on
    ''' the full text.
    ''' </summary>
    Private Sub cbPUnit_im_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPUnit_im.Leave
        Dim ss() As String
        Dim Sql As String = ""
        If (cbPUnit_im.Text <> "") Then
            ss = Split(cbPUnit_im.Text, "|")
            Sql = " Select G_UNITC from RFPKG where G_UNITC = '" & Replace(ss(0), "'", "''") & "'"

            Call Set_Dropdown2(Sql, "unit", cbPUnit_im, "G_UNITC")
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
    ''' Lookup only, with no validation; it is skipped when Leave has emptied the box.
    ''' </summary>
    Private Sub cbPUnit_im_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPUnit_im.LostFocus
        Dim ss() As String
        Dim Sql As String = ""
        If (cbPUnit_im.Text <> "") Then
            ss = Split(cbPUnit_im.Text, "|")
            Sql = " Select G_UNITC from RFPKG where G_UNITC = '" & Replace(ss(0), "'", "''") & "'"
            Call Set_Dropdown2(Sql, "unit", cbPUnit_im, "G_UNITC")
        End If
    End Sub

    ''' <summary>
    ''' Export quantity-unit list, read from the unit table rather than RFPKG. The key column is
    ''' unit_code, and the display uses the same "code | name" form.
    ''' </summary>
    Private Sub cbQUnit_ex_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbQUnit_ex.DropDown
        Dim Sqlt As String = ""
        If (cbQUnit_ex.Text = "") Then
            Sqlt = " Select unit_code+' | '+unit_name as Show,unit_code  from unit "
            Call Set_Dropdown(Sqlt, "unit", cbQUnit_ex, "Show", "unit_code")
        Else
            Sqlt = " Select unit_code+' | '+unit_name as Show,unit_code  from unit "
            Dim a As String = ""
            Dim b As Integer
            ' Same cursor lookup as the package boxes, with the same "unit_" key but a WHERE
            ' clause on unit_code.
            a = SetCursorDDL(Sqlt, "unit_", " Where unit_code = '" & Replace(Split(cbQUnit_ex.Text, "|")(0), "'", "''") & "'")
            Call Set_Dropdown(Sqlt, "unit", cbQUnit_ex, "Show", "unit_code")
            b = cbQUnit_ex.FindStringExact(a, If(cbQUnit_ex.Items.Count > 2, 1, -1))
            If (b > 0) Then
                cbQUnit_ex.SelectedIndex = b
            End If

        End If
    End Sub

    Private Sub cbQUnit_ex_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbQUnit_ex.KeyDown
        DDLshowlist(cbQUnit_ex, e)
    End Sub

    ''' <summary>
    ''' Quantity units are checked with ValidateUnit, again on the full Text and after Set_Dropdown2
    ''' has run.
    ''' </summary>
    Private Sub cbQUnit_ex_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbQUnit_ex.Leave
        Dim ss() As String
        Dim Sql As String = ""
        If (cbQUnit_ex.Text <> "") Then
            ss = Split(cbQUnit_ex.Text, "|")
            Sql = " Select unit_code from unit where unit_code = '" & Replace(ss(0), "'", "''") & "'"
            Call Set_Dropdown2(Sql, "unit", cbQUnit_ex, "unit_code")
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
    ''' Lookup without the check; it runs after Leave and skips an emptied box.
    ''' </summary>
    Private Sub cbQUnit_ex_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbQUnit_ex.LostFocus
        Dim ss() As String
        Dim Sql As String = ""
        If (cbQUnit_ex.Text <> "") Then
            ss = Split(cbQUnit_ex.Text, "|")
            Sql = " Select unit_code from unit where unit_code = '" & Replace(ss(0), "'", "''") & "'"
            Call Set_Dropdown2(Sql, "unit", cbQUnit_ex, "unit_code")
        End If
    End Sub

    ''' <summary>
    ''' Import copy of the quantity-unit dropdown, with the same query, key and selection rule.
    ''' </summary>
    Private Sub cbQUnit_im_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbQUnit_im.DropDown
        Dim Sqlt As String = ""
        If (cbQUnit_im.Text = "") Then
            Sqlt = " Select unit_code+' | '+unit_name as Show,unit_code  from unit "
            Call Set_Dropdown(Sqlt, "unit", cbQUnit_im, "Show", "unit_code")
        Else
            Sqlt = " Select unit_code+' | '+unit_name as Show,unit_code  from unit "
            Dim a As String = ""
            Dim b As Integer
            a = SetCursorDDL(Sqlt, "unit_", " Where unit_code = '" & Replace(Split(cbQUnit_im.Text, "|")(0), "'", "''") & "'")
            Call Set_Dropdown(Sqlt, "unit", cbQUnit_im, "Show", "unit_code")
            b = cbQUnit_im.FindStringExact(a, If(cbQUnit_im.Items.Count > 2, 1, -1))
            If (b > 0) Then
                cbQUnit_im.SelectedIndex = b
            End If

        End If
    End Sub

    Private Sub cbQUnit_im_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbQUnit_im.KeyDown
        DDLshowlist(cbQUnit_im, e)
    End Sub

    ''' <summary>
    ''' Import quantity-unit check, using the same order and message as the export box.
    ''' </summary>
    Private Sub cbQUnit_im_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbQUnit_im.Leave
        Dim ss() As String
        Dim Sql As String = ""
        If (cbQUnit_im.Text <> "") Then
            ss = Split(cbQUnit_im.Text, "|")
            Sql = " Select unit_code from unit where unit_code = '" & Replace(ss(0), "'", "''") & "'"
            Call Set_Dropdown2(Sql, "unit", cbQUnit_im, "unit_code")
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
    ''' Lookup without the check for the import quantity-unit box.
    ''' </summary>
    Private Sub cbQUnit_im_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbQUnit_im.LostFocus
        Dim ss() As String
        Dim Sql As String = ""
        If (cbQUnit_im.Text <> "") Then
            ss = Split(cbQUnit_im.Text, "|")
            Sql = " Select unit_code from unit where unit_code = '" & Replace(ss(0), "'", "''") & "'"
            Call Set_Dropdown2(Sql, "unit", cbQUnit_im, "unit_code")
        End If
    End Sub

    ''' <summary>
    ''' Country lists are always reloaded in full and ordered by code. Unlike the unit and shed
    ''' boxes, there is no step that reselects the typed code. The same query feeds the origin,
    ''' consignment, purchase and destination boxes.
    ''' </summary>
    Private Sub cbOrigin_im_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOrigin_im.DropDown
        Dim Sqlt As String = " Select country_code,country_code +' | '+country_name as show from country order by country_code"
        Call Set_Dropdown(Sqlt, "tblFac", cbOrigin_im, "show", "country_code")
    End Sub

    Private Sub cbOrigin_im_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbOrigin_im.KeyDown
        DDLshowlist(cbOrigin_im, e)
    End Sub

    ''' <summary>
    ''' Country check for the import origin box. Here validation comes before the lookup, and a
    ''' failed check exits before Set_Dropdown2 runs.
    ''' </summary>
    Private Sub cbOrigin_im_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOrigin_im.Leave

        Dim ss() As String
        Dim Sql As String = ""
        ' VB's Split returns at least one element even for an empty string, so the Length test
        ' passes and the empty case is caught by the ss(0) = "" branch.
        ss = Split(cbOrigin_im.Text, "|")
        If ss.Length > 0 Then
            If ss(0) = "" Then
            Else
                ' The code is trimmed and upper-cased for the check, so " th | Thailand" is
                ' checked as "TH". The lookup below uses ss(0) as typed, with no trim or case
                ' change.
                If Validatecountry(Trim(UCase(ss(0)))) = True Then
                Else
                    MessageBox.Show("ไม่พบประเทศนี้ในระบบกรุณาป้อนใหม่", "Warning!!")
                    cbOrigin_im.Text = ""
                    SelectAgain(cbOrigin_im)
                    Exit Sub
                End If
                ' This lookup uses SELECT * and the key "CountryCode", which differ from the
                ' "tblFac" key used when the list is filled.
                Sql = " Select * from country where country_code = '" & Replace(ss(0), "'", "''") & "'"
                Call Set_Dropdown2(Sql, "CountryCode", cbOrigin_im, "country_code")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Lookup without validation, run after Leave; an empty code is skipped.
    ''' </summary>
    Private Sub cbOrigin_im_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOrigin_im.LostFocus
        Dim ss() As String
        Dim Sql As String = ""
        ss = Split(cbOrigin_im.Text, "|")
        If ss.Length > 0 Then

            If ss(0) = "" Then
            Else
                Sql = " Select * from country where country_code = '" & Replace(ss(0), "'", "''") & "'"
                Call Set_Dropdown2(Sql, "CountryCode", cbOrigin_im, "country_code")
            End If

        End If

    End Sub

    ''' <summary>
    ''' Consignment country box; it uses the same list source and key as the origin box.
    ''' </summary>
    Private Sub cbConsignment_im_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbConsignment_im.DropDown
        Dim Sqlt As String = " Select country_code,country_code +' | '+country_name as show from country order by country_code"
        Call Set_Dropdown(Sqlt, "tblFac", cbConsignment_im, "show", "country_code")
    End Sub

    Private Sub cbConsignment_im_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbConsignment_im.KeyDown
        DDLshowlist(cbConsignment_im, e)
    End Sub

    ''' <summary>
    ''' Same validate-then-lookup order as the origin box; a failed check exits before the lookup.
    ''' </summary>
    Private Sub cbConsignment_im_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbConsignment_im.Leave
        Dim ss() As String
        Dim Sql As String = ""
        ss = Split(cbConsignment_im.Text, "|")
        If ss.Length > 0 Then
            If ss(0) = "" Then
            Else
                If Validatecountry(Trim(UCase(ss(0)))) = True Then
                Else
                    MessageBox.Show("ไม่พบประเทศนี้ในระบบกรุณาป้อนใหม่", "Warning!!")
                    cbConsignment_im.Text = ""
                    SelectAgain(cbConsignment_im)
                    Exit Sub
                End If
                Sql = " Select * from country where country_code = '" & Replace(ss(0), "'", "''") & "'"
                Call Set_Dropdown2(Sql, "CountryCode", cbConsignment_im, "country_code")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lookup without the check for the consignment box.
    ''' </summary>
    Private Sub cbConsignment_im_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbConsignment_im.LostFocus
        Dim ss() As String
        Dim Sql As String = ""
        ss = Split(cbConsignment_im.Text, "|")
        If ss.Length > 0 Then
            If ss(0) = "" Then
            Else
                Sql = " Select * from country where country_code = '" & Replace(ss(0), "'", "''") & "'"
                Call Set_Dropdown2(Sql, "CountryCode", cbConsignment_im, "country_code")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Export purchase country box, filled from the same country query.
    ''' </summary>
    Private Sub cbPurchase_ex_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPurchase_ex.DropDown
        Dim Sqlt As String = " Select country_code,country_code +' | '+country_name as show from country order by country_code"
        Call Set_Dropdown(Sqlt, "tblFac", cbPurchase_ex, "show", "country_code")
    End Sub

    Private Sub cbPurchase_ex_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbPurchase_ex.KeyDown
        DDLshowlist(cbPurchase_ex, e)
    End Sub

    ''' <summary>
    ''' Validates the trimmed, upper-cased code before the lookup, as the import country boxes do.
    ''' </summary>
    Private Sub cbPurchase_ex_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPurchase_ex.Leave
        Dim ss() As String
        Dim Sql As String = ""
        ss = Split(cbPurchase_ex.Text, "|")
        If ss.Length > 0 Then
            If ss(0) = "" Then
            Else
                If Validatecountry(Trim(UCase(ss(0)))) = True Then
                Else
                    MessageBox.Show("ไม่พบประเทศนี้ในระบบกรุณาป้อนใหม่", "Warning!!")
                    cbPurchase_ex.Text = ""
                    SelectAgain(cbPurchase_ex)
                    Exit Sub
                End If
                Sql = " Select * from country where country_code = '" & Replace(ss(0), "'", "''") & "'"
                Call Set_Dropdown2(Sql, "CountryCode", cbPurchase_ex, "country_code")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lookup without the check for the purchase box; an empty code is skipped.
    ''' </summary>
    Private Sub cbPurchase_ex_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPurchase_ex.LostFocus
        Dim ss() As String
        Dim Sql As String = ""
        ss = Split(cbPurchase_ex.Text, "|")
        If ss.Length > 0 Then
            If ss(0) = "" Then
            Else
                Sql = " Select * from country where country_code = '" & Replace(ss(0), "'", "''") & "'"
                Call Set_Dropdown2(Sql, "CountryCode", cbPurchase_ex, "country_code")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Export destination country box, filled from the same country query.
    ''' </summary>
    Private Sub cbDestination_ex_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDestination_ex.DropDown
        Dim Sqlt As String = " Select country_code,country_code +' | '+country_name as show from country order by country_code"
        Call Set_Dropdown(Sqlt, "tblFac", cbDestination_ex, "show", "country_code")
    End Sub

    Private Sub cbDestination_ex_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbDestination_ex.KeyDown
        DDLshowlist(cbDestination_ex, e)
    End Sub

    ''' <summary>
    ''' Same validate-then-lookup order as the other country boxes.
    ''' </summary>
    Private Sub cbDestination_ex_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDestination_ex.Leave
        Dim ss() As String
        Dim Sql As String = ""
        ss = Split(cbDestination_ex.Text, "|")
        If ss.Length > 0 Then
            If ss(0) = "" Then
            Else
                If Validatecountry(Trim(UCase(ss(0)))) = True Then
                Else
                    MessageBox.Show("ไม่พบประเทศนี้ในระบบกรุณาป้อนใหม่", "Warning!!")
                    cbDestination_ex.Text = ""
                    SelectAgain(cbDestination_ex)
                    Exit Sub
                End If
                Sql = " Select * from country where country_code = '" & Replace(ss(0), "'", "''") & "'"
                Call Set_Dropdown2(Sql, "CountryCode", cbDestination_ex, "country_code")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lookup without the check for the destination box.
    ''' </summary>
    Private Sub cbDestination_ex_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDestination_ex.LostFocus
        Dim ss() As String
        Dim Sql As String = ""
        ss = Split(cbDestination_ex.Text, "|")
        If ss.Length > 0 Then
            If ss(0) = "" Then
            Else
                Sql = " Select * from country where country_code = '" & Replace(ss(0), "'", "''") & "'"
                Call Set_Dropdown2(Sql, "CountryCode", cbDestination_ex, "country_code")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Export shed list from port_lodgement. The cursor lookup key here is "shed", while the list
    ''' itself is loaded under "port_lodgement".
    ''' </summary>
    Private Sub cbShed_ex_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed_ex.DropDown

        Dim Sqlt As String = ""
        If (cbShed_ex.Text = "") Then

            Sqlt = " Select lodgement_code+' | '+lodgement_name as Show,lodgement_code  from port_lodgement "
            Call Set_Dropdown(Sqlt, "port_lodgement", cbShed_ex, "Show", "lodgement_code")
        Else
            ' This query has an extra space before "as Show" compared with the empty-box query;
            ' the columns returned are the same.
            Sqlt = " Select lodgement_code+' | '+lodgement_name  as Show,lodgement_code  from port_lodgement "
            Dim a As String = ""
            Dim b As Integer
            a = SetCursorDDL(Sqlt, "shed", " Where lodgement_code = '" & Replace(Split(cbShed_ex.Text, "|")(0), "'", "''") & "'")
            Call Set_Dropdown(Sqlt, "port_lodgement", cbShed_ex, "Show", "lodgement_code")
            ' Same search rule as the unit boxes: the start index depends on whether there are
            ' more than two items, and only an index above 0 is selected.
            b = cbShed_ex.FindStringExact(a, If(cbShed_ex.Items.Count > 2, 1, -1))
            If (b > 0) Then
                cbShed_ex.SelectedIndex = b
            End If

        End If
    End Sub

    Private Sub cbShed_ex_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbShed_ex.KeyDown
        DDLshowlist(cbShed_ex, e)
    End Sub

    ''' <summary>
    ''' Shed check: lookup first, then ValidateShed on the whole text. A failure empties the box and
    ''' calls SelectAgain.
    ''' </summary>
    Private Sub cbShed_ex_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed_ex.Leave
        Dim ss() As String
        Dim Sql As String = ""
        If (cbShed_ex.Text <> "") Then
            ss = Split(cbShed_ex.Text, "|")
            Sql = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(ss(0), "'", "''") & "'"
            Call Set_Dropdown2(Sql, "port_lodgement", cbShed_ex, "lodgement_code")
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
    ''' Lookup without the check; it skips a box that Leave has emptied.
    ''' </summary>
    Private Sub cbShed_ex_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed_ex.LostFocus
        Dim ss() As String
        Dim Sql As String = ""
        If (cbShed_ex.Text <> "") Then
            ss = Split(cbShed_ex.Text, "|")
            Sql = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(ss(0), "'", "''") & "'"
            Call Set_Dropdown2(Sql, "port_lodgement", cbShed_ex, "lodgement_code")
        End If
    End Sub

    ''' <summary>
    ''' Import copy of the shed dropdown, with the same keys and selection rule.
    ''' </summary>
    Private Sub cbShed_im_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed_im.DropDown

        Dim Sqlt As String = ""
        If (cbShed_im.Text = "") Then
            Sqlt = " Select lodgement_code+' | '+lodgement_name as Show,lodgement_code  from port_lodgement "
            Call Set_Dropdown(Sqlt, "port_lodgement", cbShed_im, "Show", "lodgement_code")
        Else
            Sqlt = " Select lodgement_code+' | '+lodgement_name  as Show,lodgement_code  from port_lodgement "
            Dim a As String = ""
            Dim b As Integer
            a = SetCursorDDL(Sqlt, "shed", " Where lodgement_code = '" & Replace(Split(cbShed_im.Text, "|")(0), "'", "''") & "'")
            Call Set_Dropdown(Sqlt, "port_lodgement", cbShed_im, "Show", "lodgement_code")
            b = cbShed_im.FindStringExact(a, If(cbShed_im.Items.Count > 2, 1, -1))
            If (b > 0) Then
                cbShed_im.SelectedIndex = b
            End If

        End If
    End Sub

    Private Sub cbShed_im_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbShed_im.KeyDown
        DDLshowlist(cbShed_im, e)
    End Sub

    ''' <summary>
    ''' Import shed check, in the same order as the export one.
    ''' </summary>
    Private Sub cbShed_im_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed_im.Leave
        Dim ss() As String
        Dim Sql As String = ""
        If (cbShed_im.Text <> "") Then
            ss = Split(cbShed_im.Text, "|")
            Sql = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(ss(0), "'", "''") & "'"
            Call Set_Dropdown2(Sql, "port_lodgement", cbShed_im, "lodgement_code")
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
    ''' Lookup without the check for the import shed box.
    ''' </summary>
    Private Sub cbShed_im_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed_im.LostFocus
        Dim ss() As String
        Dim Sql As String = ""
        If (cbShed_im.Text <> "") Then
            ss = Split(cbShed_im.Text, "|")
            Sql = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(ss(0), "'", "''") & "'"
            Call Set_Dropdown2(Sql, "port_lodgement", cbShed_im, "lodgement_code")
        End If
    End Sub

    ''' <summary>
    ''' Clears the detail inputs through emptyDetail; no database call happens here.
    ''' </summary>
    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        Call emptyDetail()
    End Sub

    ''' <summary>
    ''' Loads a clicked row into the inputs. With nothing selected, the click does nothing.
    ''' </summary>
    Private Sub lsDetail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsDetail.Click
        If (lsDetail.SelectedItems.Count > 0) Then
            Dim Sequence_ex As String = ""
            Dim Sequence_im As String = ""
            ' The sequences come from subitems 10 and 11 of the first selected row.
            ' ItemSelectionChanged reads subitems 1 and 5 instead, so a change to the list's
            ' column layout has to update both handlers.
            Sequence_ex = lsDetail.SelectedItems(0).SubItems(10).Text
            Sequence_im = lsDetail.SelectedItems(0).SubItems(11).Text
            Call SetDataToUI(sReferenceNo, sItemNo, Sequence_ex, Sequence_im)
        End If
    End Sub

    ''' <summary>
    ''' Runs on every change of selection state, both select and deselect, because e.IsSelected is
    ''' not checked, so a row that is being deselected is also loaded. It reads the row by
    ''' e.ItemIndex, not from SelectedItems.
    ''' </summary>
    Private Sub lsDetail_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lsDetail.ItemSelectionChanged
        If (lsDetail.Items.Count > 0) Then
            Dim Sequence_ex As String = ""
            Dim Sequence_im As String = ""
            ' The export sequence comes from subitem 1 and the import sequence from subitem 5.
            Sequence_ex = lsDetail.Items(e.ItemIndex).SubItems(1).Text
            Sequence_im = lsDetail.Items(e.ItemIndex).SubItems(5).Text
            Call SetDataToUI(sReferenceNo, sItemNo, Sequence_ex, Sequence_im)
        End If
    End Sub

    ''' <summary>
    ''' Deletes the current import and export detail rows after a Yes/No prompt that shows the
    ''' import BL number. Without a selected row it only shows a message. The rows deleted are keyed
    ''' by the sequence text boxes, not by the selected list item.
    ''' </summary>
    Private Sub btDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDel.Click
        If lsDetail.SelectedItems.Count <= 0 Then
            MsgBox("กรุณาเลือก BL Record ก่อนทำการ Delete")
        Else
            If MessageBox.Show("ต้องการลบ BL No. : " & txBLNo_im.Text & " ใช่ไหม  [Yes/No] ?", "Warning !!!", MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.Yes Then
                ' SqlConn is form-level state, not a local. It is opened here and closed on both
                ' the success and the error path.
                SqlConn = Conn.OpenConnection("")
                Try
                    Dim strSQL As String
                    Dim strSQL_im As String
                    ' The keys are sReferenceNo, sItemNo and the sequence in txSeq_im; the export
                    ' delete below uses txSeq_ex instead. Both text boxes are read while the SQL
                    ' is built, before emptyDetail runs.
                    strSQL_im = "Delete From tship_imp_edi where ReferenceNo = '" & Replace(sReferenceNo, "'", "''") & "' and ItemNo = '" & Replace(sItemNo, "'", "''") & "' and Seq = '" & Replace(txSeq_im.Text, "'", "''") & "'"
                    ' The two deletes are separate calls. If the export delete throws, the import
                    ' delete has already been sent, and the catch block only reports the error and
                    ' closes the connection.
                    Conn.Update_Insert_Delete_Data(strSQL_im, SqlConn)
                    strSQL = "Delete From tship_exp_edi where ReferenceNo = '" & Replace(sReferenceNo, "'", "''") & "' and ItemNo = '" & Replace(sItemNo, "'", "''") & "' and Seq = '" & Replace(txSeq_ex.Text, "'", "''") & "'"
                    Conn.Update_Insert_Delete_Data(strSQL, SqlConn)
                    MsgBox("Delete Success")
                    ' After the deletes, the inputs are cleared and Set_DataGrid reloads the list
                    ' for the same reference and item, so the deleted row no longer appears in
                    ' lsDetail.
                    Call emptyDetail()
                    Call Set_DataGrid(sReferenceNo, sItemNo)
                    Conn.CloseConnection(SqlConn)
                Catch ex As Exception
                    ' ex.ToString puts the full exception text, including the stack trace, into
                    ' the message box.
                    MsgBox("Delete Unsuccess : " & ex.ToString)
                    Conn.CloseConnection(SqlConn)
                End Try
            Else
            End If
        End If
    End Sub

End Class
