' Drives an amendment entry form with a header, a detail list (lsDetail) and a reason sub-list
' (lsSubDet). The trimmed document type decides which group boxes are enabled, which actions are
' offered and which field keys new reason rows. Picking a detail row fills the detail fields and
' reloads its reasons from rmman_rea_det by reference and item number. Dropdowns fill from lookup
' tables through Set_Dropdown when they open. Form-level values such as sReferenceNo,
' sRMMANImportFG, sCaseSelectVSL, sPort and sPortcase pass data to and from modal dialogs, so they
' are set before ShowDialog and read or reset after it returns.
Imports System.Data.OleDb
Imports System.Xml
Imports System.Data.SqlClient
Partial Public Class frmSHBE
    Inherits System.Windows.Forms.Form

    ' Declare object of column sorter class
#Region "EnableGroupDetail"
    ''' <summary>
    ''' Enables group boxes by trimmed document type: VSED disables all three, SAOPER enables only
    ''' gbSAOPER, CLIS adds gbCLIS and MMAN adds gbMMAN. Any other value, including empty, leaves
    ''' the boxes as they were.
    ''' </summary>
    Private Sub EnableGroupDetail(ByVal cbDoctype As String)
        If Trim(cbDoctype) = "VSED" Then
            'RMMAN
            gbSAOPER.Enabled = False
            gbCLIS.Enabled = False
            gbMMAN.Enabled = False
        ElseIf Trim(cbDoctype) = "SAOPER" Then
            'RMMAN
            gbSAOPER.Enabled = True
            gbCLIS.Enabled = False
            gbMMAN.Enabled = False
        ElseIf Trim(cbDoctype) = "CLIS" Then
            'RMMAN
            gbSAOPER.Enabled = True
            gbCLIS.Enabled = True
            gbMMAN.Enabled = False

        ElseIf Trim(cbDoctype) = "MMAN" Then
            'RMMAN
            gbSAOPER.Enabled = True
            gbCLIS.Enabled = False
            gbMMAN.Enabled = True

        End If
    End Sub
#End Region
    ''' <summary>
    ''' Runs on Leave as well as on a pick, so a typed document type also changes which groups are
    ''' enabled.
    ''' </summary>
    Private Sub cbDoctype_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDoctype.Leave
        EnableGroupDetail(cbDoctype.Text)
    End Sub

    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Any change of document type empties the detail list, and rows must be loaded again (for
    ''' example through Search) before one can be selected.
    ''' </summary>
    Private Sub cbDoctype_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDoctype.SelectedValueChanged
        lsDetail.Items.Clear()

    End Sub

    ''' <summary>
    ''' Reads the selected row by fixed sub-item positions 1 to 8, so the column order of lsDetail
    ''' must match these indexes. Sub-item 0 is never read.
    ''' </summary>
    Private Sub lsDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsDetail.Click
        If lsDetail.Items.Count > 0 Then
            If lsDetail.SelectedItems.Count > 0 Then
                txDseq.Text = Trim(lsDetail.SelectedItems.Item(0).SubItems(1).Text)
                txStatus.Text = Trim(lsDetail.SelectedItems.Item(0).SubItems(2).Text)
                cbAction.Text = Trim(lsDetail.SelectedItems.Item(0).SubItems(3).Text)
                '----------------------------------------------------
                Dim oDS As New DataSet
                Dim otb As New DataTable
                Dim mSql As String
                Dim sKey, sType, sCode, sSeq As String

                mSql = ""

                ' The operator name is not stored in the row and is looked up again by tax id.
                cbOperator.Text = Trim(lsDetail.SelectedItems.Item(0).SubItems(4).Text)
                txOptBranch.Text = Trim(lsDetail.SelectedItems.Item(0).SubItems(5).Text)
                ' Queries only for a non-empty tax id. If several shipagent rows share it, the
                ' last row's name wins. If none match, txOptName keeps its previous text.
                If Trim(cbOperator.Text) <> "" Then
                    ' Single quotes are doubled so a value such as O'Neil becomes O''Neil inside
                    ' the SQL literal.
                    mSql = " Select * from shipagent where tax_id = '" & Replace(cbOperator.Text, "'", "''") & "'"
                    ' Uses the form-level SqlConn as it stands, without opening or closing it
                    ' here.
                    oDS = Conn.SelectDataset(mSql, "Oper", SqlConn)
                    otb = oDS.Tables("Oper")
                    For Each row2 As Object In otb.Rows
                        txOptName.Text = row2("shipagent_name").ToString
                    Next
                End If
                txNoHBL.Text = Trim(lsDetail.SelectedItems.Item(0).SubItems(6).Text)
                txBLNo.Text = Trim(lsDetail.SelectedItems.Item(0).SubItems(7).Text)
                txContainerNo.Text = Trim(lsDetail.SelectedItems.Item(0).SubItems(8).Text)

                ' Depends on txDseq having just been filled from sub-item 1, so that assignment
                ' must come before this query.
                mSql = " Select * from rmman_rea_det where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "' and Item_no = '" & Replace(txDseq.Text, "'", "''") & "'"
                oDS = Conn.SelectDataset(mSql, "rmman_rea_det", SqlConn)
                otb = oDS.Tables("rmman_rea_det")
                sKey = "" : sType = "" : sCode = "" : sSeq = ""

                ' Cleared before the loop so the list shows only this item's reasons. An empty
                ' result leaves it empty.
                lsSubDet.Items.Clear()
                For Each row As Object In otb.Rows
                    sKey = row("keyDdata").ToString
                    sType = row("reatype").ToString
                    sCode = row("reacode").ToString
                    sSeq = row("seq_no").ToString

                    ' Builds the same seven-column layout that btnAddSub_Click uses: blank,
                    ' sequence, reference, document type, key, reason type, reason code.
                    AnyData = {"", sSeq, txRefNo.Text, cbDoctype.Text, sKey, sType, sCode}
                    wItem = New ListViewItem(AnyData)
                    lsSubDet.Items.Add(wItem)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' lvwColumnSorter keeps the last column and direction between clicks. Clicking column 2 twice
    ''' sorts it ascending and then descending, and clicking column 3 next starts again at
    ''' ascending.
    ''' </summary>
    Private Sub lsDetail_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsDetail.ColumnClick
        lsDetail.ListViewItemSorter = lvwColumnSorter

        ' Determine whether the column is the same as the last column clicked.
        If e.Column = lvwColumnSorter.SortColumn Then
            ' Reverse the current sort direction for this column.
            If lvwColumnSorter.Order = System.Windows.Forms.SortOrder.Ascending Then
                lvwColumnSorter.Order = System.Windows.Forms.SortOrder.Descending
            Else
                lvwColumnSorter.Order = System.Windows.Forms.SortOrder.Ascending
            End If
        Else
            ' Set the column number that is to be sorted; default to ascending.
            lvwColumnSorter.SortColumn = e.Column
            lvwColumnSorter.Order = System.Windows.Forms.SortOrder.Ascending
        End If

        ' Perform the sort with these new sort options.
        lsDetail.Sort()

    End Sub

    Private Sub btSAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSAll.Click
        ' Checks every row; an empty list makes the loop run zero times.
        For i As Integer = 0 To lsDetail.Items.Count - 1
            lsDetail.Items(i).Checked = True
        Next i
    End Sub

    Private Sub btDSAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDSAll.Click
        ' Unchecks every row, the reverse of btSAll_Click.
        For i As Integer = 0 To lsDetail.Items.Count - 1
            lsDetail.Items(i).Checked = False
        Next i
    End Sub
#Region "Button"

#Region "btImXMLData_Click"
    ''' <summary>
    ''' Import needs a saved header (txRefNo), a chosen document type, and a type other than VSED;
    ''' each failed check shows a message and stops.
    ''' </summary>
    Private Sub btImXMLData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btImXMLData.Click
        If txRefNo.Text = "" Then
            MsgBox("กรุณาบันทึกส่วนของ Header ก่อน Import")
            Exit Sub
        End If
        If cbDoctype.Text = "" Then
            MsgBox("กรุณาเลือก Documnet Type ก่อน Import")
            Exit Sub
        End If
        If cbDoctype.Text = "VSED" Then
            MsgBox("Documnet Type = VSED ไม่สามารถ Import XML ได้")
            Exit Sub
        End If
        ' The flag is "DATA" only while the import dialog is open and is reset after it closes. The
        ' saved reference is handed over in sReferenceNo, as btSelect hands it to the pickers, so the
        ' dialog's Save adds the imported lines to this amendment.
        sRMMANImportFG = "DATA"
        sDoctypeRef = cbDoctype.Text
        sReferenceNo = txRefNo.Text
        frmImportXML.ShowDialog()
        sRMMANImportFG = ""

        ' If sReferenceNo is still set when the dialog returns, the header and detail grid are
        ' reloaded so the form shows the imported lines. Unlike btEdit_Click, sReferenceNo is not
        ' cleared here.
        If sReferenceNo <> "" Then
            SetDataToUI(sReferenceNo)
            Set_DataGrid(sReferenceNo, "")
        End If
    End Sub
#End Region

#End Region

#Region "cbProcess_DropDown"

    ''' <summary>
    ''' An empty combo only loads the list. Otherwise the display text for the current SelectedValue
    ''' is looked up first, the list is reloaded, and that text is reselected by exact match.
    ''' </summary>
    Private Sub cbProcess_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbProcess.DropDown
        Dim sSql As String = ""
        Dim AddIndex As Integer
        If cbProcess.Text = "" Then
            sSql = " Select processing_desc as Show,processing_indicator  from processing_indicator "
            Call Set_Dropdown(sSql, "tblprocessing_indicator", cbProcess, "Show", "processing_indicator")
        Else
            sSql = " Select processing_desc as Show,processing_indicator  from processing_indicator "
            Dim StrFindSource As String = ""
            ' The extra Where clause is appended to the base query, which has none of its own.
            StrFindSource = SetCursorDDL(sSql, "tbl_Port", " Where processing_indicator = '" & Replace(Convert.ToString(cbProcess.SelectedValue), "'", "''") & "'")
            Call Set_Dropdown(sSql, "tblprocessing_indicator", cbProcess, "Show", "processing_indicator")
            ' The search starts at index 1 when there are more than two items, and otherwise at
            ' -1, which means from the start. Because only AddIndex > 0 is applied, a match at
            ' index 0 is never reselected. With five items and a match at 3, index 3 is selected;
            ' with no match, FindStringExact returns -1 and nothing changes.
            AddIndex = cbProcess.FindStringExact(StrFindSource, If(cbProcess.Items.Count > 2, 1, -1))
            If AddIndex > 0 Then
                cbProcess.SelectedIndex = AddIndex
            End If
        End If
    End Sub
#End Region

#Region "cbOperator_LostFocus"

    ''' <summary>
    ''' Follows the cbProcess_DropDown pattern, but matches on the typed text as a tax id. The
    ''' filter starts with " and" because the base query already has a where clause.
    ''' </summary>
    Private Sub cbOperator_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOperator.DropDown
        Dim sSql As String = ""
        Dim AddIndex As Integer
        If cbOperator.Text = "" Then
            sSql = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            Call Set_Dropdown(sSql, "shipagent", cbOperator, "Show", "tax_id")
        Else
            sSql = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            Dim StrFindSource As String = ""
            StrFindSource = SetCursorDDL(sSql, "tbl_Port", " and tax_id = '" & Replace(cbOperator.Text, "'", "''") & "'")
            Call Set_Dropdown(sSql, "shipagent", cbOperator, "Show", "tax_id")
            AddIndex = cbOperator.FindStringExact(StrFindSource, If(cbOperator.Items.Count > 2, 1, -1))
            If AddIndex > 0 Then
                cbOperator.SelectedIndex = AddIndex
            End If
        End If
    End Sub

    ''' <summary>
    ''' Key handling goes to DDLshowlist, the same helper cbModTran uses.
    ''' </summary>
    Private Sub cbOperator_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbOperator.KeyDown
        Call DDLshowlist(cbOperator, e)
    End Sub

    ''' <summary>
    ''' Exits when SelectedValue is DBNull, Nothing or an empty string; in VB, comparing a string to
    ''' Nothing is true for "". Otherwise the list is reloaded with only that tax id. Blank text
    ''' clears the operator name.
    ''' </summary>
    Private Sub cbOperator_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOperator.LostFocus
        If cbOperator.Text <> "" Then
            If IsDBNull(cbOperator.SelectedValue) OrElse cbOperator.SelectedValue Is Nothing OrElse cbOperator.SelectedValue.ToString = Nothing Then
                Exit Sub
            End If
            Dim sSql As String
            sSql = ""
            sSql = " Select tax_id from shipagent where tax_id = '" & Replace(cbOperator.SelectedValue.ToString, "'", "''") & "'"
            Call Set_Dropdown2(sSql, "shipagent", cbOperator, "tax_id")
        Else
            txOptName.Text = ""
        End If
    End Sub
#End Region

#Region "cbOperator_SelectedValueChanged"
    ''' <summary>
    ''' Fills the operator name and branch from shipagent by tax id. It opens its own connection
    ''' into the form-level SqlConn and closes it after the read. If several rows match, the last
    ''' row wins.
    ''' </summary>
    Private Sub cbOperator_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOperator.SelectedValueChanged
        Dim sSql As String = ""
        Dim oDS As New DataSet
        Dim otb As New DataTable
        If cbOperator.Text <> "" Then
            If IsDBNull(cbOperator.SelectedValue) OrElse cbOperator.SelectedValue Is Nothing OrElse cbOperator.SelectedValue.ToString = Nothing Then
                Exit Sub
            End If
            sSql = " Select shipagent_code,shipagent_name ,shipagent_branch  from shipagent Where tax_id = '" & Replace(cbOperator.SelectedValue.ToString, "'", "''") & "'"
            SqlConn = Conn.OpenConnection("")
            oDS = Conn.SelectDataset(sSql, "Type", SqlConn)
            otb = oDS.Tables("Type")
            For Each row1 As Object In otb.Rows
                txOptName.Text = row1("shipagent_name").ToString
                txOptBranch.Text = row1("shipagent_branch").ToString
            Next
            Call Conn.CloseConnection(SqlConn)
        End If
    End Sub
    ''' <summary>
    ''' Does the same lookup as cbOperator_SelectedValueChanged for a pick the user commits, so both
    ''' may run for one pick.
    ''' </summary>
    Private Sub cbOperator_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOperator.SelectionChangeCommitted
        Dim sSql As String = ""
        Dim oDS As New DataSet
        Dim otb As New DataTable
        If cbOperator.Text <> "" Then
            If IsDBNull(cbOperator.SelectedValue) OrElse cbOperator.SelectedValue Is Nothing OrElse cbOperator.SelectedValue.ToString = Nothing Then
                Exit Sub
            End If
            sSql = " Select shipagent_code,shipagent_name ,shipagent_branch  from shipagent Where tax_id = '" & Replace(cbOperator.SelectedValue.ToString, "'", "''") & "'"
            SqlConn = Conn.OpenConnection("")
            oDS = Conn.SelectDataset(sSql, "Type", SqlConn)
            otb = oDS.Tables("Type")
            For Each row1 As Object In otb.Rows
                txOptName.Text = row1("shipagent_name").ToString
                txOptBranch.Text = row1("shipagent_branch").ToString
            Next
            Call Conn.CloseConnection(SqlConn)
        End If
    End Sub
#End Region

#Region "cbOperSearch"
    ''' <summary>
    ''' Reads and fills cbOperator, not the search combo, by the same steps as cbOperator_DropDown.
    ''' </summary>
    Private Sub cbOperSearch_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOperSearch.DropDown
        Dim sSql As String = ""
        Dim AddIndex As Integer
        If cbOperator.Text = "" Then
            sSql = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            Call Set_Dropdown(sSql, "shipagent", cbOperator, "Show", "tax_id")
        Else
            sSql = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            Dim StrFindSource As String = ""
            StrFindSource = SetCursorDDL(sSql, "tbl_Port", " and tax_id = '" & Replace(cbOperator.Text, "'", "''") & "'")
            Call Set_Dropdown(sSql, "shipagent", cbOperator, "Show", "tax_id")
            AddIndex = cbOperator.FindStringExact(StrFindSource, If(cbOperator.Items.Count > 2, 1, -1))
            If AddIndex > 0 Then
                cbOperator.SelectedIndex = AddIndex
            End If
        End If
    End Sub

    ''' <summary>
    ''' Passes keys to DDLshowlist with cbOperator as the target combo.
    ''' </summary>
    Private Sub cbOperSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbOperSearch.KeyDown
        Call DDLshowlist(cbOperator, e)
    End Sub

#End Region

#Region "txPOD Textchanged"
    ''' <summary>
    ''' F3 passes the trimmed port text to the picker in sPortcase and then copies sPort back into
    ''' txPOD. If the picker leaves sPort empty, txPOD becomes empty.
    ''' </summary>
    Private Sub txPOD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txPOD.KeyDown
        If (e.KeyCode = Keys.F3) Then
            sPortcase = Trim(txPOD.Text)
            fromPort.ShowDialog()
            txPOD.Text = sPort
        End If
        ' Cleared after every key, not only F3, so a later F3 never sees an earlier pick.
        sPort = ""
    End Sub
    ' The "F3" button beside the port does what F3 in the field does.
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        txPOD_KeyDown(txPOD, New KeyEventArgs(Keys.F3))
    End Sub
    ''' <summary>
    ''' ValidatePort runs on every Leave, including with empty text. A failed check warns and calls
    ''' SelectAgain on the field.
    ''' </summary>
    Private Sub txPOD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txPOD.Leave
        If ValidatePort(txPOD.Text) = True Then

        Else
            MessageBox.Show("ไม่พบ Port นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
            SelectAgain(txPOD)
        End If
    End Sub
#End Region

#Region "Edit Header"
    ''' <summary>
    ''' sCaseSelectVSL tells frmSelectdata which case to serve, and the chosen reference comes back
    ''' in sReferenceNo. The header and grid load only when one was chosen, and clearing
    ''' sReferenceNo afterwards keeps a later dialog from seeing this value.
    ''' </summary>
    Private Sub btEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btEdit.Click
        sCaseSelectVSL = "RMMAN"
        frmSelectdata.ShowDialog()
        If sReferenceNo <> "" Then
            SetDataToUI(sReferenceNo)
            Set_DataGrid(sReferenceNo, "")
        End If
        sReferenceNo = ""
    End Sub
#End Region

#Region "cbModTran"
    ''' <summary>
    ''' Loads the list only while the combo is empty, showing "code | description" with trans_code
    ''' as the value. Non-empty text leaves the list unchanged.
    ''' </summary>
    Private Sub cbModTran_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbModTran.DropDown
        Dim sSql As String = ""
        If cbModTran.Text = "" Then
            sSql = " Select trans_code+' | '+trans_desc as Show,trans_code  from mode_of_transport "
            Call Set_Dropdown(sSql, "mode_of_transport", cbModTran, "Show", "trans_code")
        Else
        End If
    End Sub

    Private Sub cbModTran_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbModTran.KeyDown
        Call DDLshowlist(cbModTran, e)
    End Sub

    ''' <summary>
    ''' Takes the text before the first "|", so "X | Desc" gives "X ", and reloads the list with
    ''' rows whose code or description equals that piece; the list then shows the description only.
    ''' </summary>
    Private Sub cbModTran_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbModTran.Leave
        Dim stxModTran As String()
        Dim sSql As String = ""
        stxModTran = Split(cbModTran.Text, "|")
        Dim ub As Integer = UBound(stxModTran)

        If Trim(cbModTran.Text) <> "" Then
            If UBound(stxModTran) >= 0 Then
                Try
                    sSql = " Select trans_desc as Show,trans_code  from mode_of_transport where trans_code = '" & Replace(stxModTran(0), "'", "''") & "' or trans_desc = '" & Replace(stxModTran(0), "'", "''") & "'"
                    Call Set_Dropdown(sSql, "mode_of_transport", cbModTran, "Show", "trans_code")
                    ' An exception in the reload or the validation, such as ToString on a Nothing
                    ' SelectedValue, goes to the Catch block, which clears the field and refocuses
                    ' it just like a failed check.
                    If ValidateModeoftran(cbModTran.SelectedValue.ToString) = True Then
                    Else
                        MessageBox.Show("ไม่พบ Mode of Transport นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
                        cbModTran.Text = ""
                        cbModTran.SelectedValue = ""
                        SelectAgain(cbModTran)
                        Exit Sub
                    End If
                Catch ex As Exception
                    MsgBox("บันทึกข้อมูล Mode of Transport ไม่ถูกต้องกรุณาแก้ไข")
                    cbModTran.Text = ""
                    cbModTran.SelectedValue = ""
                    SelectAgain(cbModTran)
                End Try
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Resets the header fields on all three tabs and sets the arrival date to today. The lists are
    ''' left alone.
    ''' </summary>
    Private Sub EmtryHeader()
        '-- tab1---------
        txRefNo.Text = ""
        txRefNoDoc.Text = ""
        cbDoctype.Text = ""
        txRCNNo.Text = ""
        txComTaxNo.Text = ""
        txComName.Text = ""
        txComBranch.Text = ""

        '-- tab2---------
        txShipId.Text = ""
        txShipBranch.Text = ""
        txShipName.Text = ""
        cbProcess.Text = ""
        txPOD.Text = ""
        cbModTran.Text = ""
        txUserId.Text = ""

        '-- tab3---------
        txCallsign.Text = ""
        txVoy.Text = ""
        txVessel.Text = ""
        dtpArrival.Value = Today

    End Sub
    ''' <summary>
    ''' Clears the detail fields but not txAction, which cbAction_Leave fills.
    ''' </summary>
    Private Sub EmtryDetail()
        txDseq.Text = ""
        cbAction.Text = ""
        txStatus.Text = ""
        cbOperator.Text = ""
        txOptBranch.Text = ""
        txOptName.Text = ""
        txNoHBL.Text = ""
        txContainerNo.Text = ""
        txBLNo.Text = ""
    End Sub

    ''' <summary>
    ''' Clearing txSDSeq makes the next btnAddSub_Click append a row instead of overwriting one. It
    ''' also unlocks the document type.
    ''' </summary>
    Private Sub EmtrySDetail()
        txSDSeq.Text = ""
        cbReaCode.Text = ""
        cbReaType.Text = ""
        cbDoctype.Enabled = True

    End Sub

    ''' <summary>
    ''' Starts a new detail line: the detail fields and reasons are cleared, while the header and
    ''' lsDetail stay.
    ''' </summary>
    Private Sub btNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNew.Click
        Call EmtryDetail()
        lsSubDet.Items.Clear()
        Call EmtrySDetail()

    End Sub

    ''' <summary>
    ''' Full reset of the header, both lists and all entry fields.
    ''' </summary>
    Private Sub btNewRef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNewRef.Click
        Call EmtryHeader()
        lsDetail.Items.Clear()
        Call EmtryDetail()
        lsSubDet.Items.Clear()
        Call EmtrySDetail()
    End Sub

    ''' <summary>
    ''' The reason row's key follows the document type: vessel for VSED, operator for SAOPER,
    ''' container for CLIS, BL number for MMAN, and empty for anything else.
    ''' </summary>
    Private Sub btnAddSub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddSub.Click
        Dim sModKey As String = ""
        If Trim(cbDoctype.Text) = "VSED" Then
            'RMMAN
            sModKey = txVessel.Text
        ElseIf Trim(cbDoctype.Text) = "SAOPER" Then
            'RMMAN
            sModKey = cbOperator.Text
        ElseIf Trim(cbDoctype.Text) = "CLIS" Then
            'RMMAN
            sModKey = txContainerNo.Text
        ElseIf Trim(cbDoctype.Text) = "MMAN" Then
            'RMMAN
            sModKey = txBLNo.Text
        End If

        ' With no sequence shown, a new row is appended with sequence count + 1, so three rows
        ' give "4". Otherwise the row at indexUpdate, set by lsSubDet_Click, is overwritten.
        If txSDSeq.Text = "" Then
            txSDSeq.Text = (lsSubDet.Items.Count) + 1
            AnyData = {"", txSDSeq.Text, txRefNo.Text, cbDoctype.Text, sModKey, cbReaType.Text, cbReaCode.Text}
            wItem = New ListViewItem(AnyData)
            lsSubDet.Items.Add(wItem)
        Else
            lsSubDet.Items(CInt(indexUpdate)).SubItems(1).Text = txSDSeq.Text
            lsSubDet.Items(CInt(indexUpdate)).SubItems(2).Text = txRefNo.Text
            lsSubDet.Items(CInt(indexUpdate)).SubItems(3).Text = cbDoctype.Text
            lsSubDet.Items(CInt(indexUpdate)).SubItems(4).Text = sModKey
            lsSubDet.Items(CInt(indexUpdate)).SubItems(5).Text = cbReaType.Text
            lsSubDet.Items(CInt(indexUpdate)).SubItems(6).Text = cbReaCode.Text
        End If

        Call EmtrySDetail()
    End Sub

    ''' <summary>
    ''' Stores the selected row's sequence and index so the next Add updates that row. The reason
    ''' combos are not filled from it.
    ''' </summary>
    Private Sub lsSubDet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsSubDet.Click
        If lsSubDet.SelectedItems.Count > 0 Then
            Dim oDS As New DataSet
            With lsSubDet
                txSDSeq.Text = .SelectedItems(0).SubItems(1).Text
                indexUpdate = .SelectedItems.Item(0).Index
            End With
        End If
    End Sub

    ''' <summary>
    ''' Loads the grid for the header reference, filtered by the search operator text.
    ''' </summary>
    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click
        Call Set_DataGrid(txRefNo.Text, cbOperSearch.Text)
    End Sub

    ''' <summary>
    ''' Removes only the first selected row from the list; nothing is written to the database here.
    ''' </summary>
    Private Sub btnDelSub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelSub.Click
        If lsSubDet.SelectedItems.Count > 0 Then
            lsSubDet.SelectedItems(0).Remove()
            Call EmtrySDetail()
        End If
    End Sub

    ''' <summary>
    ''' The list is rebuilt each time it opens: VSED offers only change and cancel (C, D), and other
    ''' types also offer add (A).
    ''' </summary>
    Private Sub cbAction_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbAction.DropDown
        If Trim(cbDoctype.Text) = "VSED" Then
            'RMMAN
            cbAction.Items.Clear()
            cbAction.Items.Add("C  |  ขอแก้ไข")
            cbAction.Items.Add("D  |  ขอยกเลิกข้อมูล")

        Else
            cbAction.Items.Clear()
            cbAction.Items.Add("A  |  ขอเพิ่ม")
            cbAction.Items.Add("C  |  ขอแก้ไข")
            cbAction.Items.Add("D  |  ขอยกเลิกข้อมูล")
        End If
    End Sub
    ''' <summary>
    ''' Keeps only the text before "|", so "A  |  ..." becomes "A  ". The trimmed code then sets
    ''' txAction. Text matching no code leaves txAction unchanged, and cbAction keeps the untrimmed
    ''' piece.
    ''' </summary>
    Private Sub cbAction_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbAction.Leave
        Dim stxAction As String()
        Dim stxCode As String = ""
        stxAction = Split(cbAction.Text, "|")
        Dim ub As Integer = UBound(stxAction)

        If Trim(cbAction.Text) <> "" Then

            If UBound(stxAction) >= 0 Then
                cbAction.Text = stxAction(0)
                If Trim(cbAction.Text) = "A" Then
                    txAction.Text = "ขอเพิ่ม"
                ElseIf Trim(cbAction.Text) = "C" Then
                    txAction.Text = "ขอแก้ไข"
                ElseIf Trim(cbAction.Text) = "D" Then
                    txAction.Text = "ขอยกเลิกข้อมูล"
                End If
            End If
        End If
    End Sub

End Class
