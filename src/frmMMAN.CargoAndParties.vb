' Backs the cargo and party parts of the frmMMAN form: lookup combo boxes for cargo type, shed,
' IMO class, movement, UN number and container status, plus buttons that exchange values with
' modal dialogs. On drop-down each lookup box calls Set_Dropdown with its table's query, and when
' the box already has text it first looks up the current entry so that entry can be reselected. On
' losing focus, most boxes narrow to the code typed before the first "|" through Set_Dropdown2. A
' cargo type code of "2" enables the matching IMO class and UN number boxes, and any other code
' disables and clears them. Party buttons put values into shared arrays and flags, open a dialog,
' and copy results back only when sCusCode is non-empty afterwards.
Option Explicit On
Imports System.Data
Imports System.Data.SqlClient
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Data.OleDb
Imports System.Double
Imports Microsoft.VisualBasic

Partial Public Class frmMMAN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' There are two paths here. An empty box only loads the full cargo_type list. A box with text
    ''' also looks up its current code first, so the same entry can be reselected after Set_Dropdown
    ''' replaces the list.
    ''' </summary>
    Private Sub cbCargoType_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCargoType.DropDown
        Dim sql As String = ""
        If cbCargoType.Text = "" Then
            sql = " Select CARGOTYPE_DESC as Show,CARGOTYPE_CODE  from cargo_type "
            Set_Dropdown(sql, "cargo_type", cbCargoType, "Show", "CARGOTYPE_CODE")

        Else
            sql = " Select CARGOTYPE_DESC as Show,CARGOTYPE_CODE  from cargo_type "
            Dim ss As String = ""
            ' The code is read from SelectedValue before Set_Dropdown rebinds the list, and the
            ' description found (ss) is used afterwards to restore the selection. A missing
            ' SelectedValue is looked up as an empty code. Single quotes are doubled for
            ' the SQL literal: O'B becomes O''B.
            ss = SetCursorDDL(sql, "cargotype", " Where CARGOTYPE_CODE = '" & Replace(Convert.ToString(cbCargoType.SelectedValue), "'", "''") & "'")
            Set_Dropdown(sql, "cargo_type", cbCargoType, "Show", "CARGOTYPE_CODE")
            ' With more than two items the search begins after item 1; otherwise it searches from
            ' the start. Only an index above 0 is applied, so no match (-1) or a match on item 0
            ' leaves whatever selection Set_Dropdown left.
            Dim idx As Integer = cbCargoType.FindStringExact(ss, If(cbCargoType.Items.Count > 2, 1, -1))
            If idx > 0 Then
                cbCargoType.SelectedIndex = idx
            End If
        End If
    End Sub
    Private Sub cbCargoType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbCargoType.KeyDown
        DDLshowlist(cbCargoType, e)
    End Sub
    ''' <summary>
    ''' Runs only when the box has text, and decides whether the IMO class and UN number boxes may
    ''' be used.
    ''' </summary>
    Private Sub cbCargoType_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCargoType.LostFocus
        If cbCargoType.Text <> "" Then
            ' A DBNull, Nothing or empty SelectedValue changes nothing. In VB an empty string
            ' equals Nothing in the ToString test, and OrElse keeps ToString from running on
            ' Nothing.
            If IsDBNull(cbCargoType.SelectedValue) = True Or cbCargoType.SelectedValue Is Nothing OrElse cbCargoType.SelectedValue.ToString = Nothing Then
            Else
                ' Code "2" enables both boxes. Any other code disables them and blanks their
                ' SelectedValue, so values picked earlier are not kept under a different cargo
                ' type.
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
    ''' Same flow as cbCargoType_DropDown, for the S-prefixed cargo type box.
    ''' </summary>
    Private Sub cbSCargoType_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSCargoType.DropDown
        Dim sql As String = ""
        If cbSCargoType.Text = "" Then
            sql = " Select CARGOTYPE_DESC as Show,CARGOTYPE_CODE  from cargo_type "
            Set_Dropdown(sql, "cargo_type", cbSCargoType, "Show", "CARGOTYPE_CODE")

        Else
            sql = " Select CARGOTYPE_DESC as Show,CARGOTYPE_CODE  from cargo_type "
            Dim ss As String = ""
            ss = SetCursorDDL(sql, "cargotype", " Where CARGOTYPE_CODE = '" & Replace(Convert.ToString(cbSCargoType.SelectedValue), "'", "''") & "'")
            Set_Dropdown(sql, "cargo_type", cbSCargoType, "Show", "CARGOTYPE_CODE")
            Dim idx As Integer = cbSCargoType.FindStringExact(ss, If(cbSCargoType.Items.Count > 2, 1, -1))
            If idx > 0 Then
                cbSCargoType.SelectedIndex = idx
            End If
        End If
    End Sub
    Private Sub cbSCargoType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbSCargoType.KeyDown
        DDLshowlist(cbSCargoType, e)
    End Sub
    ''' <summary>
    ''' Mirror of cbCargoType_LostFocus, driving cbSIMOClass and cbSUNNo instead.
    ''' </summary>
    Private Sub cbSCargoType_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSCargoType.LostFocus
        If cbSCargoType.Text <> "" Then
            If IsDBNull(cbSCargoType.SelectedValue) = True Or cbSCargoType.SelectedValue Is Nothing OrElse cbSCargoType.SelectedValue.ToString = Nothing Then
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
    '--------------2009/04/10---------------------------------------------
    '2010/01/11
    Private Sub cbShed_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed.DropDown
        Dim sql As String = ""
        If cbShed.Text = "" Then
            ' The display joins code and name with " | ". For example, code S01 and name North
            ' give "S01 | North", and the Leave and LostFocus handlers split on "|" to get the
            ' code back.
            sql = " Select lodgement_code+' | '+lodgement_name as Show,lodgement_code  from port_lodgement "
            Set_Dropdown(sql, "port_lodgement", cbShed, "Show", "lodgement_code")
            '-------------------------------------------------------
        Else
            sql = " Select lodgement_code+' | '+lodgement_name  as Show,lodgement_code  from port_lodgement "
            '-------------------------------------------------------
            Dim ss As String = ""
            ' Looks up by SelectedValue, which holds lodgement_code, not by the combined display
            ' text.
            ss = SetCursorDDL(sql, "shed", " Where lodgement_code = '" & Replace(Convert.ToString(cbShed.SelectedValue), "'", "''") & "'")
            Set_Dropdown(sql, "port_lodgement", cbShed, "Show", "lodgement_code")
            ' Same start-index and idx > 0 rule as in cbCargoType_DropDown.
            Dim idx2 As Integer = cbShed.FindStringExact(ss, If(cbShed.Items.Count > 2, 1, -1))
            If idx2 > 0 Then
                cbShed.SelectedIndex = idx2
            End If
        End If
    End Sub

    Private Sub cbShed_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbShed.KeyDown
        DDLshowlist(cbShed, e)
    End Sub

    ''' <summary>
    ''' Resolves the text to a code and then validates it. For "S01 | North", sSplit(0) is "S01 "
    ''' with a trailing space; SQL Server's = comparison ignores trailing spaces, so it still
    ''' matches S01. Text without a "|" is used whole.
    ''' </summary>
    Private Sub cbShed_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed.Leave
        If cbShed.Text <> "" Then
            Dim sSplit() As String = Split(cbShed.Text, "|")
            Dim sql As String = ""
            sql = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(sSplit(0), "'", "''") & "'"
            Set_Dropdown2(sql, "port_lodgement", cbShed, "lodgement_code")
            ' ValidateShed receives the text as it stands after Set_Dropdown2, not the original
            ' display text. On failure the text is cleared before SelectAgain, so the rejected
            ' value is not kept.
            If ValidateShed(cbShed.Text) = True Then
            Else
                MessageBox.Show("ไม่พบ Shed No นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
                cbShed.Text = ""
                SelectAgain(cbShed)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Repeats the code lookup from cbShed_Leave without validation, so the lookup runs twice when
    ''' both events fire. An empty box is skipped.
    ''' </summary>
    Private Sub cbShed_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed.LostFocus
        If cbShed.Text <> "" Then
            Dim sSplit() As String = Split(cbShed.Text, "|")
            Dim sql As String = ""
            sql = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(sSplit(0), "'", "''") & "'"
            Set_Dropdown2(sql, "port_lodgement", cbShed, "lodgement_code")
        End If
    End Sub
    '---------------------------------------------------
    'this is cbIMOClass
    Private Sub cbSIMOClass_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSIMOClass.DropDown
        Dim sql As String = ""
        If cbSIMOClass.Text = "" Then
            sql = " Select imo_code+' | '+ ltrim(rtrim(imo_name)) as Show,imo_code  from imoclass "
            Set_Dropdown(sql, "imoclass", cbSIMOClass, "Show", "imo_code")
        Else
            sql = " Select imo_code+' | '+ ltrim(rtrim(imo_name)) as Show,imo_code  from imoclass "
            Dim ss As String = ""
            ' Unlike the cargo type boxes, the restore lookup uses the box Text as imo_code rather
            ' than SelectedValue.
            ss = SetCursorDDL(sql, "imo_class", " Where imo_code = '" & Replace(cbSIMOClass.Text, "'", "''") & "'")
            Set_Dropdown(sql, "imoclass", cbSIMOClass, "Show", "imo_code")
            Dim idx2 As Integer = cbSIMOClass.FindStringExact(ss, If(cbSIMOClass.Items.Count > 2, 1, -1))
            If idx2 > 0 Then
                cbSIMOClass.SelectedIndex = idx2
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same flow as cbSIMOClass_DropDown, for cbIMOClass.
    ''' </summary>
    Private Sub cbIMOClass_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbIMOClass.DropDown
        Dim sql As String = ""
        If cbIMOClass.Text = "" Then
            sql = " Select imo_code+' | '+ ltrim(rtrim(imo_name)) as Show,imo_code  from imoclass "
            Set_Dropdown(sql, "imoclass", cbIMOClass, "Show", "imo_code")
        Else
            sql = " Select imo_code+' | '+ ltrim(rtrim(imo_name)) as Show,imo_code  from imoclass "
            Dim ss As String = ""
            ss = SetCursorDDL(sql, "imo_class", " Where imo_code = '" & Replace(cbIMOClass.Text, "'", "''") & "'")
            Set_Dropdown(sql, "imoclass", cbIMOClass, "Show", "imo_code")
            Dim idx2 As Integer = cbIMOClass.FindStringExact(ss, If(cbIMOClass.Items.Count > 2, 1, -1))
            If idx2 > 0 Then
                cbIMOClass.SelectedIndex = idx2
            End If
        End If
    End Sub

    Private Sub cbSIMOClass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbSIMOClass.KeyDown
        DDLshowlist(cbSIMOClass, e)
    End Sub
    Private Sub cbIMOClass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbIMOClass.KeyDown
        DDLshowlist(cbIMOClass, e)
    End Sub

    Private Sub cbSIMOClass_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSIMOClass.LostFocus
        ' No empty-text check is needed here. VB Split on an empty string returns one empty
        ' element, so sSplit(0) exists and the query looks up an empty code.
        Dim sSplit() As String = Split(cbSIMOClass.Text, "|")
        Dim sql As String = ""
        sql = " Select imo_code from imoclass where imo_code = '" & Replace(sSplit(0), "'", "''") & "'"
        Set_Dropdown2(sql, "imoclass", cbSIMOClass, "imo_code")
    End Sub
    Private Sub cbIMOClass_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbIMOClass.LostFocus
        ' Same narrowing as cbSIMOClass_LostFocus, for cbIMOClass.
        Dim sSplit() As String = Split(cbIMOClass.Text, "|")
        Dim sql As String = ""
        sql = " Select imo_code from imoclass where imo_code = '" & Replace(sSplit(0), "'", "''") & "'"
        Set_Dropdown2(sql, "imoclass", cbIMOClass, "imo_code")
    End Sub
    '---------------------------------------------------
    'this is cbMovement
    Private Sub cbMovement_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMovement.DropDown
        Dim sql As String = ""
        If cbMovement.Text = "" Then
            ' Same pattern as cbCargoType_DropDown against cargo_movement, restoring by
            ' CARGOMOVE_CODE taken from SelectedValue.
            sql = " Select CARGOMOVE_DESC as Show,CARGOMOVE_CODE  from cargo_movement "
            Set_Dropdown(sql, "cargo_movement", cbMovement, "Show", "CARGOMOVE_CODE")

        Else
            sql = " Select CARGOMOVE_DESC as Show,CARGOMOVE_CODE  from cargo_movement "
            Dim ss As String = ""
            ss = SetCursorDDL(sql, "cargomovement", " Where CARGOMOVE_CODE = '" & Replace(Convert.ToString(cbMovement.SelectedValue), "'", "''") & "'")
            Set_Dropdown(sql, "cargo_movement", cbMovement, "Show", "CARGOMOVE_CODE")
            Dim idx As Integer = cbMovement.FindStringExact(ss, If(cbMovement.Items.Count > 2, 1, -1))
            If idx > 0 Then
                cbMovement.SelectedIndex = idx
            End If
        End If
    End Sub
    Private Sub cbMovement_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbMovement.KeyDown
        DDLshowlist(cbMovement, e)
    End Sub
    Private Sub cbMovement_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMovement.LostFocus
    End Sub
    '---------------------------------------------------
    'this is cbUNNo
    Private Sub cbSUNNo_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSUNNo.DropDown
        Dim sql As String = ""
        If cbSUNNo.Text = "" Then
            sql = " Select un_code+' | '+un_name as Show,un_code  from unclass "
            Set_Dropdown(sql, "unclass", cbSUNNo, "Show", "un_code")
        Else
            sql = " Select un_code+' | '+un_name as Show,un_code  from unclass "
            Dim ss As String = ""
            ' Uses Text as un_code, like the IMO class boxes.
            ss = SetCursorDDL(sql, "un_class", " Where un_code = '" & Replace(cbSUNNo.Text, "'", "''") & "'")
            Set_Dropdown(sql, "unclass", cbSUNNo, "Show", "un_code")
            Dim idx As Integer = cbSUNNo.FindStringExact(ss, If(cbSUNNo.Items.Count > 2, 1, -1))
            If idx > 0 Then
                cbSUNNo.SelectedIndex = idx
            End If
        End If
    End Sub

    Private Sub cbSUNNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbSUNNo.KeyDown
        DDLshowlist(cbSUNNo, e)
    End Sub

    ''' <summary>
    ''' Filters keystrokes by character code after upper-casing. Codes 48-57 are the digits 0-9, 8
    ''' is Backspace and 13 is Enter, and these pass. Anything else, for example "a" (upper-cased to
    ''' 65), is swallowed, a digits-only warning is shown and focus returns to the box. Keys that
    ''' raise no KeyPress, such as Delete, are not filtered.
    ''' </summary>
    Private Sub cbSUNNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbSUNNo.KeyPress
        Select Case Asc(UCase(e.KeyChar))
            Case 48 To 57
                e.Handled = False
            Case 8, 13
                e.Handled = False
            Case Else
                e.Handled = True
                MessageBox.Show("กรุณาระบุข้อมูลเป็นตัวเลขเท่านั้น")
                cbSUNNo.Select()
        End Select
    End Sub

    Private Sub cbSUNNo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSUNNo.LostFocus
        ' Takes the text before the first "|" as the code; text with no "|" is used whole.
        Dim sSplit() As String = Split(cbSUNNo.Text, "|")
        Dim sql As String = ""
        sql = " Select un_code from unclass where un_code = '" & Replace(sSplit(0), "'", "''") & "'"
        Set_Dropdown2(sql, "unclass", cbSUNNo, "un_code")
    End Sub
    ''' <summary>
    ''' Same flow as cbSUNNo_DropDown, for cbUNNo.
    ''' </summary>
    Private Sub cbUNNo_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbUNNo.DropDown
        Dim sql As String = ""
        If cbUNNo.Text = "" Then
            sql = " Select un_code+' | '+un_name as Show,un_code  from unclass "
            Set_Dropdown(sql, "unclass", cbUNNo, "Show", "un_code")
        Else
            sql = " Select un_code+' | '+un_name as Show,un_code  from unclass "
            Dim ss As String = ""
            ss = SetCursorDDL(sql, "un_class", " Where un_code = '" & Replace(cbUNNo.Text, "'", "''") & "'")
            Set_Dropdown(sql, "unclass", cbUNNo, "Show", "un_code")
            Dim idx As Integer = cbUNNo.FindStringExact(ss, If(cbUNNo.Items.Count > 2, 1, -1))
            If idx > 0 Then
                cbUNNo.SelectedIndex = idx
            End If
        End If
    End Sub

    Private Sub cbUNNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbUNNo.KeyDown
        DDLshowlist(cbUNNo, e)
    End Sub

    ''' <summary>
    ''' Same digit filter as cbSUNNo_KeyPress.
    ''' </summary>
    Private Sub cbUNNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbUNNo.KeyPress
        Select Case Asc(UCase(e.KeyChar))
            Case 48 To 57
                e.Handled = False
            Case 8, 13
                e.Handled = False
            Case Else
                e.Handled = True
                MessageBox.Show("กรุณาระบุข้อมูลเป็นตัวเลขเท่านั้น")
                cbUNNo.Select()
        End Select
    End Sub

    ''' <summary>
    ''' Same narrowing as cbSUNNo_LostFocus, for cbUNNo.
    ''' </summary>
    Private Sub cbUNNo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbUNNo.LostFocus
        Dim sSplit() As String = Split(cbUNNo.Text, "|")
        Dim sql As String = ""
        sql = " Select un_code from unclass where un_code = '" & Replace(sSplit(0), "'", "''") & "'"
        Set_Dropdown2(sql, "unclass", cbUNNo, "un_code")
    End Sub
    '-----------------------------------------------------
    '//2009/04/10
    'this is cbConStatus
    Private Sub cbConStatus_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbConStatus.DropDown
        Dim sql As String = ""
        If cbConStatus.Text = "" Then
            sql = " Select STATUS+' | '+STATUS_DESC    as Show,STATUS  from container_status "
            Set_Dropdown(sql, "container_status", cbConStatus, "Show", "STATUS")

        Else
            sql = " Select STATUS+' | '+STATUS_DESC    as Show,STATUS  from container_status "
            Dim ss As String = ""
            ' Uses Text as STATUS, like the IMO class and UN number boxes.
            ss = SetCursorDDL(sql, "STATUS", " Where STATUS = '" & Replace(cbConStatus.Text, "'", "''") & "'")
            Set_Dropdown(sql, "container_status", cbConStatus, "Show", "STATUS")
            Dim idx As Integer = cbConStatus.FindStringExact(ss, If(cbConStatus.Items.Count > 2, 1, -1))
            If idx > 0 Then
                cbConStatus.SelectedIndex = idx
            End If
        End If
    End Sub

    Private Sub cbConStatus_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbConStatus.KeyDown
        DDLshowlist(cbConStatus, e)
    End Sub
    Private Sub cbConStatus_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbConStatus.LostFocus
        ' Same split-and-narrow step as the IMO class and UN number boxes, against
        ' container_status.
        Dim sSplit() As String = Split(cbConStatus.Text, "|")
        Dim sql As String = ""
        sql = " Select STATUS from container_status where STATUS = '" & Replace(sSplit(0), "'", "''") & "'"
        Set_Dropdown2(sql, "container_status", cbConStatus, "STATUS")
    End Sub
    '-----------------------------------------------------------
    '//2009/04/11

    Private Sub btShipper_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btShipper.Click

        ' ReDim gives each array five elements, 0 to 4. Elements 0-3 are blanked and element 4
        ' stays Nothing. The slots are fixed: 0 holds the ...Cn combo text, 1 the name, 2 the _all
        ' text and 3 the code.
        ReDim shp_array(4), con_array(4), not_array(4), app_array(4)
        shp_array(0) = "" : shp_array(1) = "" : shp_array(2) = "" : shp_array(3) = ""
        con_array(0) = "" : con_array(1) = "" : con_array(2) = "" : con_array(3) = ""
        not_array(0) = "" : not_array(1) = "" : not_array(2) = "" : not_array(3) = ""
        app_array(0) = "" : app_array(1) = "" : app_array(2) = "" : app_array(3) = ""
        '2009/07/13'
        shp_array(0) = cbShpCn.Text
        shp_array(1) = txShipper.Text
        shp_array(2) = txShipper_all.Text
        shp_array(3) = txShipperCode.Text
        '2009/07/13'
        con_array(0) = cbCneeCn.Text
        con_array(1) = txConsignee.Text
        con_array(2) = txCnee_all.Text
        con_array(3) = txConsigneeCode.Text
        '2009/07/13'
        not_array(0) = cbNotiCn.Text
        not_array(1) = txNotify.Text
        not_array(2) = txNotify_all.Text
        not_array(3) = txNotifyCode.Text
        '2009/07/13'
        app_array(0) = cbAppCn.Text
        app_array(1) = txApplicant.Text
        app_array(2) = txApplicant_all.Text
        app_array(3) = txApplicantCode.Text
        ' The arrays are filled before this modal call and read after it returns, so they carry
        ' the four parties' values into and out of the dialog.
        FrmMMAN_S_C_N_A_Pre.ShowDialog()

        ' sCusCode is not set in this handler, so the copy-back depends on its value when the
        ' dialog closes. A party is copied back only when its name slot is non-blank, so a party
        ' left empty keeps its current fields. Only the shipper's _all text is trimmed on the way
        ' back.
        If sCusCode <> "" Then
            If Trim(shp_array(1)) <> "" Then
                txShipper.Text = shp_array(1)
                txShipperCode.Text = shp_array(3)
                cbShpCn.Text = shp_array(0)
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
    ''' Seeds sCusCode with the current code, sets sCustype to "C" and makes sFlagcon the only party
    ''' flag set True before the modal Master_Customer call.
    ''' </summary>
    Private Sub btConsignee_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConsignee.Click
        sCusCode = txConsigneeCode.Text
        sCustype = "C"
        sEntryToCus = True
        sFlagshp = False
        sFlagcon = True     '20/01/2008
        sFlagnot = False
        sFlagapp = False
        Master_Customer.ShowDialog()

        ' An empty sCusCode after the dialog leaves every consignee field unchanged. Otherwise the
        ' code comes from sCusCode, the name from con_array(1) and the ...Cn text from
        ' con_array(0).
        If sCusCode <> "" Then
            txConsignee.Text = con_array(1)
            txConsigneeCode.Text = sCusCode
            cbCneeCn.Text = con_array(0)  '2009/07/13
            ' The full text is built only when the box is blank, so a full text already present is
            ' kept. It trims and joins elements 1-6 and then 0 with single spaces, so con_array
            ' must hold at least seven elements here. For element 0 "X", elements 1-3 "Name",
            ' "L1", "L2" and elements 4-6 empty, the result is "Name L1 L2    X", since empty
            ' parts leave runs of spaces.
            If Trim(txCnee_all.Text) = "" Then
                txCnee_all.Text = Trim(con_array(1)) & " " & Trim(con_array(2)) & " " & Trim(con_array(3)) & " " & Trim(con_array(4)) & " " & Trim(con_array(5)) & " " & Trim(con_array(6)) & " " & Trim(con_array(0))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as btConsignee_Click, with sCustype "N", sFlagnot and not_array.
    ''' </summary>
    Private Sub btNotify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNotify.Click
        sCusCode = txNotifyCode.Text
        sCustype = "N"
        sEntryToCus = True
        sFlagshp = False
        sFlagcon = False    '2008/01/22
        sFlagnot = True
        sFlagapp = False
        Master_Customer.ShowDialog()
        If sCusCode <> "" Then
            txNotify.Text = not_array(1)
            txNotifyCode.Text = sCusCode
            cbNotiCn.Text = not_array(0) '2009/07/13
            If Trim(txNotify_all.Text) = "" Then
                txNotify_all.Text = Trim(not_array(1)) & " " & Trim(not_array(2)) & " " & Trim(not_array(3)) & " " & Trim(not_array(4)) & " " & Trim(not_array(5)) & " " & Trim(not_array(6)) & " " & Trim(not_array(0))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as btConsignee_Click, with sCustype "A", sFlagapp and app_array. app_array
    ''' likewise needs seven elements when the full text is built.
    ''' </summary>
    Private Sub btApplicant_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btApplicant.Click

        sCusCode = txApplicantCode.Text
        sCustype = "A"
        sEntryToCus = True
        sFlagshp = False
        sFlagcon = False    '2008/01/22
        sFlagnot = False
        sFlagapp = True
        Master_Customer.ShowDialog()
        If sCusCode <> "" Then
            txApplicant.Text = app_array(1)
            txApplicantCode.Text = sCusCode
            cbAppCn.Text = app_array(0) '2009/07/13
            If Trim(txApplicant_all.Text) = "" Then
                txApplicant_all.Text = Trim(app_array(1)) & " " & Trim(app_array(2)) & " " & Trim(app_array(3)) & " " & Trim(app_array(4)) & " " & Trim(app_array(5)) & " " & Trim(app_array(6)) & " " & Trim(app_array(0))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Passes the goods text through sGoods to frmRichTextBox and writes back at most its first 512
    ''' characters; for example, 600 characters become 512. The write-back runs however the dialog
    ''' was closed.
    ''' </summary>
    Private Sub btGoods_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btGoods.Click
        sGoods = txGoods.Text
        frmRichTextBox.ShowDialog()
        txGoods.Text = Mid(sGoods, 1, 512)
    End Sub

    ''' <summary>
    ''' Same exchange as btGoods_Click, through sMark and frmMarkNo, also capped at 512 characters.
    ''' </summary>
    Private Sub btMark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btMark.Click
        sMark = txMarkNo.Text
        frmMarkNo.ShowDialog()
        txMarkNo.Text = Mid(sMark, 1, 512)
    End Sub

End Class
