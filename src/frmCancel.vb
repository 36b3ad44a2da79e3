' A Windows form that records cancellations of a document and exports them as a text file.
' btSelect_Click asks for a document type and reference, then SetDataToUI fills the header text
' boxes and Set_DataGrid fills lsCancel with one checkable line per row. frmCancel_Load reloads an
' already saved cancellation through SetData instead. btSave_Click inserts either one
' whole-document row or one row per checked line into cancel_edi under a newly generated
' reference, and btExport_Click runs that save first and then writes the same data as fixed-width
' records. All of these methods share the form's text boxes, lsCancel's column layout and the
' module-level SqlConn, which each method opens and closes on its own.
Imports System.IO
Public Class frmCancel
    ''' <summary>
    ''' Conn runs every query, Wlog writes the export file and gen supplies reference numbers and
    ''' field padding; each is created once and kept for the form's life.
    ''' </summary>
    Dim Conn As New Cls_connection(modGParam.StrConn)
    Dim Wlog As New Cls_WriteFile
    Dim gen As New cls_generate()
    ''' <summary>
    ''' sSQLrec, dt and dr are shared by SetDataToUI, Set_DataGrid and SetData, and each of those
    ''' methods reassigns them, so none of them keeps its value from one call to the next.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim sSQLda As New SqlClient.SqlDataAdapter
    Dim changes As DataSet
    Dim ds As New DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    Dim AnyData() As String
    Dim wItem As ListViewItem
    Dim indexUpdate As String = ""
    ''' <summary>
    ''' Kept as a field so the column and direction chosen on one header click are still there on
    ''' the next click, which is what lets a second click reverse the order.
    ''' </summary>
    Dim lvwColumnSorter As New ListViewColumnSorter()

    ''' <summary>
    ''' Orders list items by the plain text of one column, column 0 unless another is given; the
    ''' sorting on this form is done by ListViewColumnSorter.
    ''' </summary>
    Public Class ListViewItemComparer
        Implements IComparer

        Private col As Integer

        Public Sub New()
            col = 0
        End Sub

        Public Sub New(ByVal column As Integer)
            col = column
        End Sub

        ''' <summary>
        ''' Takes the column's text from each item and compares it with String.Compare, which is
        ''' culture-sensitive and case-sensitive, so "a" and "A" do not count as equal.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
        Implements System.Collections.IComparer.Compare

            Dim returnVal As Integer = -1
            returnVal = String.Compare(CType(x,  _
              ListViewItem).SubItems(col).Text, CType(y, _
              ListViewItem).SubItems(col).Text)
            Return returnVal

        End Function
    End Class ' ListViewItemComparer

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a quoted SQL literal; for example
    ''' O'Neil becomes O''Neil, and Nothing gives an empty string. Every query built on this form
    ''' passes its values through here.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        If value Is Nothing Then
            Return ""
        End If
        Return value.Replace("'", "''")
    End Function


    ''' <summary>
    ''' Fills the header boxes from the header query built in btSelect_Click, then looks up the
    ''' company tax number and branch from profile and shipagent. For VSED the query joins the
    ''' detail rows, so it can return several rows, and each later row overwrites the boxes; the
    ''' last row's values are the ones that stay.
    ''' </summary>
    Private Sub SetDataToUI(ByVal StrH As String)
        Dim sSQLrec1 As DataSet
        Dim sSQLrec2 As DataSet

        Dim dt1 As DataTable
        Dim dt2 As DataTable

        Dim SQLStr As String

        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(StrH, "cancel_edi", SqlConn)
            dt = sSQLrec.Tables("cancel_edi")
            For Each dr In dt.Rows

                txRefNoDoc.Text = dr("reference_no").ToString()
                txRCNNo.Text = dr("received_ctrn_no").ToString()
                txShipagentId.Text = dr("shipagent_tax_id").ToString()
                txShipBranch.Text = dr("shipagent_branch").ToString() '=== new ===
                If txShipBranch.Text = "" Then '=== new ===
                    txShipBranch.Text = "000000" '=== new ===
                End If '=== new ===
                txCallsign.Text = dr("callsign").ToString()
                txVoy.Text = dr("voyage").ToString()

                ' CDate throws on an empty or unreadable arrival_date; the Catch then clears the
                ' form and shows the error.
                dtpArrival.Value = CDate(dr("arrival_date").ToString())
                txBerthNo.Text = dr("Berth_no").ToString()


                '=== new ===
                sSQLrec1 = New DataSet
                dt1 = New DataTable
                sSQLrec2 = New DataSet
                dt2 = New DataTable

                ' The profile lookup runs once for each header row, and only the last profile row
                ' decides the company fields and the user id.
                SQLStr = " Select * from profile "
                SqlConn = Conn.OpenConnection("")

                sSQLrec1 = Conn.SelectDataset(SQLStr, "profile", SqlConn)
                dt1 = sSQLrec1.Tables("profile")

                For Each dr1 As Object In dt1.Rows
                    SQLStr = ""
                    ' With no company tax number in profile, both the tax number and the branch
                    ' come from the shipagent row that matches profile's shipagent_code. Otherwise
                    ' the tax number comes from profile and only the branch is looked up in
                    ' shipagent by that number.
                    If dr1("company_tax_no").ToString = "" Then
                        SQLStr = " Select * from shipagent where shipagent_code = '" & SqlText(dr1("shipagent_code").ToString) & "'"
                        sSQLrec2 = Conn.SelectDataset(SQLStr, "shipagent_code", SqlConn)
                        dt2 = sSQLrec2.Tables("shipagent_code")
                        For Each dr2 As Object In dt2.Rows
                            txComTaxNo.Text = dr2("tax_id").ToString
                            txComBranch.Text = dr2("shipagent_branch").ToString
                            ' A blank branch is stored as "000000" here and in the other branch
                            ' boxes, so the saved rows and the export never carry an empty branch.
                            If txComBranch.Text = "" Then
                                txComBranch.Text = "000000"
                            End If

                        Next
                    Else

                        txComTaxNo.Text = dr1("company_tax_no").ToString
                        SQLStr = " Select * from shipagent where tax_id = '" & SqlText(dr1("company_tax_no").ToString) & "'"
                        sSQLrec2 = Conn.SelectDataset(SQLStr, "shipagent_tax", SqlConn)
                        dt2 = sSQLrec2.Tables("shipagent_tax")
                        For Each dr2 As Object In dt2.Rows
                            txComBranch.Text = dr2("shipagent_branch").ToString
                            If txComBranch.Text = "" Then
                                txComBranch.Text = "000000"
                            End If

                        Next
                    End If

                    ' The XML user id comes from profile, not from the selected document, so it
                    ' ends up in every row saved or exported.
                    txUserId.Text = dr1("xml_user_id").ToString
                Next
                Conn.CloseConnection(SqlConn)
                txPOD.Text = dr("port_of_discharge").ToString()

                ' The SAOPER, CLIS and VSED header queries select '' for the operator, so for them
                ' the operator box is empty and its branch becomes "000000"; only MMAN takes real
                ' values from hman_edi.
                txOperator.Text = dr("container_opt_tax_id").ToString()
                txOptBranch.Text = dr("container_opt_branch").ToString
                If txOptBranch.Text = "" Then '=== new ===
                    txOptBranch.Text = "000000" '=== new ===
                End If '=== new ===
            Next
            Conn.CloseConnection(SqlConn)

        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            emptyData()
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one lsCancel item per row of the line query. The items have eight columns: 0 is left
    ''' blank next to the check box, then reference, received control number, port, operator, BL
    ''' number, container number and operator branch. btSave_Click and btExport_Click read columns 4
    ''' to 7 by these positions.
    ''' </summary>
    Private Sub Set_DataGrid(ByVal strD As String)
        Dim BLNo, ContNo As String
        Try
            Dim cnt As Integer
            SqlConn = Conn.OpenConnection("")
            Dim txRefNum As String = ""
            Dim txRCtrnNo As String = ""
            Dim txPODValue As String = ""
            Dim txContainerOpt As String = ""
            Dim txContainerOptbranch As String = ""

            cnt = 0
            BLNo = ""
            ContNo = ""
            sSQLrec = Conn.SelectDataset(strD, "cancel_bl_edi", SqlConn)
            dt = sSQLrec.Tables("cancel_bl_edi")
            lsCancel.Items.Clear()
            For Each dr In dt.Rows
                cnt = cnt + 1
                ' Reference, control number and port come from the header boxes that SetDataToUI
                ' has just filled, so this method has to run after it.
                txRefNum = txRefNoDoc.Text
                txRCtrnNo = txRCNNo.Text
                txPODValue = txPOD.Text
                ' A line whose own operator or branch is blank takes the value from the header
                ' boxes. For MMAN the query selects '' for the operator, so every line gets
                ' hman_edi's operator.
                If IsDBNull(dr("container_opt_tax_id").ToString) Or dr("container_opt_tax_id").ToString = "" Then
                    txContainerOpt = txOperator.Text
                Else
                    txContainerOpt = dr("container_opt_tax_id").ToString
                End If
                If IsDBNull(dr("container_opt_branch").ToString) Or dr("container_opt_branch").ToString = "" Then
                    txContainerOptbranch = txOptBranch.Text
                Else
                    txContainerOptbranch = dr("container_opt_branch").ToString
                    If txContainerOptbranch = "" Then
                        txContainerOptbranch = "000000"
                    End If
                End If
                BLNo = dr("bl_no").ToString
                ContNo = dr("container_no").ToString

                ' For MMAN and CLIS the port comes from each line instead of the header: pol when
                ' sProcessing is "22" and port_of_discharge when it is "23". Each row also
                ' overwrites txPOD, so the box ends up showing the last line's port.
                If cbDoctype.Text = "MMAN" Or cbDoctype.Text = "CLIS" Then
                    If modGParam.sProcessing = "22" Then
                        txPODValue = dr("pol").ToString
                        txPOD.Text = dr("pol").ToString
                    ElseIf modGParam.sProcessing = "23" Then
                        txPODValue = dr("port_of_discharge").ToString
                        txPOD.Text = dr("port_of_discharge").ToString
                    End If
                End If

                ' On the first row, SAOPER and CLIS copy that row's operator into the header
                ' boxes. Later rows with a blank operator then fall back to the first row's
                ' operator through the check above.
                If (cbDoctype.Text = "SAOPER" Or cbDoctype.Text = "CLIS") And cnt = 1 Then
                    txOperator.Text = dr("container_opt_tax_id").ToString
                    txOptBranch.Text = dr("container_opt_branch").ToString
                    If txOptBranch.Text = "" Then
                        txOptBranch.Text = "000000"
                    End If
                End If
                AnyData = {"", txRefNum, txRCtrnNo, txPODValue, txContainerOpt, BLNo, ContNo, txContainerOptbranch}
                wItem = New ListViewItem(AnyData)
                Me.lsCancel.Items.Add(wItem)
            Next
            Conn.CloseConnection(SqlConn)


        Catch ex As Exception
            ' A failure empties the list, so only lines from a complete load can be checked and
            ' saved.
            Conn.CloseConnection(SqlConn)
            lsCancel.Items.Clear()
            MsgBox(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Builds the header and line queries for the chosen document type and loads them. Each type
    ''' reads its own pair of tables, renaming columns so SetDataToUI and Set_DataGrid can read them
    ''' the same way. Only lines whose label status, or flag for VSED, is 'A' (or 'O' for VSED) in
    ''' any of the four columns are offered.
    ''' </summary>
    Private Sub btSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSelect.Click
        Dim strHeader As String
        Dim strBL_Cont As String

        ' *** Case Ref. Document Select VSL
        If cbDoctype.Text = "" Then
            MsgBox("เลือก Doc Type ก่อนทำการ Cancel")
            cbDoctype.Select()
        Else
            sCaseSelectVSL = Trim(cbDoctype.Text)
            ' The selection dialog runs modally; sReferenceNo is read only after it closes, and an
            ' empty value means there is nothing to load.
            frmSelectdata.ShowDialog()
            strHeader = ""
            strBL_Cont = ""
            If sReferenceNo <> "" Then
                ' VSED builds only a header query and no line query, so for it the list is not
                ' refilled, and cbDoctype_Leave keeps it in whole-document mode.
                If Trim(cbDoctype.Text) = "VSED" Then
                    strHeader = "Select h.reference_no,h.received_ctrn_no,h.shipagent_tax_id,h.shipagent_branch,h.user_id,d.port_of_discharge,'' as container_opt_tax_id,'' as container_opt_branch,h.callsign,h.arrival_date,d.voyage,d.ad_no as Berth_no from cusrep_edi h,cusrep_det_edi d where h.reference_no = d.reference_no and h.reference_no = '" & SqlText(sReferenceNo) & "' and (d.flag_accept in ('A','O') or d.flag_accept_bkk in ('A','O') or d.flag_accept_lcb in ('A','O') or d.flag_accept_md in ('A','O'))"
                ElseIf Trim(cbDoctype.Text) = "SAOPER" Then
                    strHeader = "Select reference_no,received_ctrn_no,shipagent_tax_id,shipagent_branch,edi_user_id as user_id,port_of_discharge,'' as container_opt_tax_id,'' as container_opt_branch,callsign,arrival_date,voyage,Berth_no from mman_edi  where reference_no = '" & SqlText(sReferenceNo) & "'"
                    strBL_Cont = "Select reference_no,container_opt_tax_id,container_opt_branch,'' as bl_no,'' as container_no from mman_bl_edi  where reference_no = '" & SqlText(sReferenceNo) & "' and (label_status = 'A' or label_status_bkk = 'A' or label_status_lcb = 'A' or label_status_md = 'A')"
                ElseIf Trim(cbDoctype.Text) = "MMAN" Then
                    strHeader = "Select reference_no,received_ctrn_no,company_tax_no as shipagent_tax_id,company_branch as shipagent_branch,user_id,port_of_discharge,container_opt_tax_id,container_opt_branch,callsign,arrival_date,voyage,Berth_no from hman_edi  where reference_no = '" & SqlText(sReferenceNo) & "'"
                    strBL_Cont = "Select reference_no,'' as container_opt_tax_id, '' as container_opt_branch, bl_no,'' as container_no,port_of_discharge,pol from hman_bl_edi  where reference_no = '" & SqlText(sReferenceNo) & "' and (label_status = 'A' or label_status_bkk = 'A' or label_status_lcb = 'A' or label_status_md = 'A')"
                ElseIf Trim(cbDoctype.Text) = "CLIS" Then
                    strHeader = "Select reference_no,received_ctrn_no,shipagent_tax_id,shipagent_branch,edi_user_id as user_id,port_of_discharge,'' as container_opt_tax_id,'' as container_opt_branch,callsign,arrival_date,voyage,Berth_no from baplie_edi  where reference_no = '" & SqlText(sReferenceNo) & "'"
                    strBL_Cont = "Select reference_no,container_opt_tax_id,conrtainer_opt_branch as container_opt_branch,'' as bl_no, container_no,pod as port_of_discharge,pol from baplie_bl_edi  where reference_no = '" & SqlText(sReferenceNo) & "' and (label_status = 'A' or label_status_bkk = 'A' or label_status_lcb = 'A' or label_status_md = 'A')"
                End If
                If strHeader <> "" Then
                    SetDataToUI(strHeader)
                End If
                If strBL_Cont <> "" Then
                    Set_DataGrid(strBL_Cont)
                End If

            End If
            ' Cleared after every selection so the next one starts from an empty reference.
            sReferenceNo = ""
        End If
    End Sub

    ''' <summary>
    ''' Saves only while txRefNo is empty; once a save has set txRefNo, further clicks, including
    ''' the one made by btExport_Click, write nothing. rbAll, or the VSED type, writes a single row
    ''' with seq_no 1 and blank operator, branch, BL and container fields. Otherwise each checked
    ''' line becomes its own row.
    ''' </summary>
    Private Sub btSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSave.Click
        Dim RowsWritten As Boolean = False
        Try
            If txRefNo.Text = "" Then
                Dim ContOpt As String = ""
                Dim BLNo As String = ""
                Dim ContBranch As String = ""
                Dim cntRow As Integer = 0
                Dim cntTran As Integer = 0
                Dim ContNo As String = ""
                Dim SQLStr As String = ""
                Dim Wstatus As Boolean = False
                Dim txRefCancel As String = ""

                ' The number is generated before the inserts, but Updaterefno runs only once a
                ' line is written, so a save that writes nothing does not use up a number.
                txRefCancel = gen.GenerateRefno("CANCEL", cbDoctype.Text)
                SqlConn = Conn.OpenConnection("")
                If rbAll.Checked = True Then
                    SQLStr = "Insert INTO cancel_edi( seq_no,  reference_no, callsign, voyage, arrival_date, document_type,"
                    SQLStr += "received_ctrn_no, port_of_discharge,  company_tax_no, company_branch, "
                    SQLStr += " shipagent_tax_id, shipagent_branch,"
                    SQLStr += "container_opt_tax_id,container_opt_branch,  mbl_no,container_no,  reference_m, user_id, transmitted_date, status_send,Berth_no)" & _
                        "values"
                    ' Dates are formatted as yyyy-MM-dd HH:mm:ss with the invariant culture, so
                    ' the text does not depend on the machine's culture settings.
                    SQLStr += "(1,'" & SqlText(txRefCancel) & "','" & SqlText(txCallsign.Text) & "','" & SqlText(txVoy.Text) & "','" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','"
                    SQLStr += SqlText(cbDoctype.Text) & "','" & SqlText(txRCNNo.Text) & "','" & SqlText(txPOD.Text) & "','" & SqlText(txComTaxNo.Text) & "','" & SqlText(txComBranch.Text) & "','"
                    SQLStr += SqlText(txShipagentId.Text) & "','" & SqlText(txShipBranch.Text) & "','','','','','" & SqlText(txRefNoDoc.Text) & "','" & SqlText(txUserId.Text) & "','"
                    SQLStr += Now.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','N','" & SqlText(txBerthNo.Text) & "')"

                    Wstatus = Conn.Update_Insert_Delete_Data(SQLStr, SqlConn)
                ElseIf cbDoctype.Text = "VSED" Then
                    SQLStr = "Insert INTO cancel_edi( seq_no,  reference_no, callsign, voyage, arrival_date, document_type,"
                    SQLStr += "received_ctrn_no, port_of_discharge,  company_tax_no, company_branch, "
                    SQLStr += " shipagent_tax_id, shipagent_branch,"
                    SQLStr += "container_opt_tax_id,container_opt_branch,  mbl_no,container_no,  reference_m, user_id, transmitted_date, status_send,Berth_no)" & _
                        "values"
                    SQLStr += "(1,'" & SqlText(txRefCancel) & "','" & SqlText(txCallsign.Text) & "','" & SqlText(txVoy.Text) & "','" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','"
                    SQLStr += SqlText(cbDoctype.Text) & "','" & SqlText(txRCNNo.Text) & "','" & SqlText(txPOD.Text) & "','" & SqlText(txComTaxNo.Text) & "','" & SqlText(txComBranch.Text) & "','"
                    SQLStr += SqlText(txShipagentId.Text) & "','" & SqlText(txShipBranch.Text) & "','','','','','" & SqlText(txRefNoDoc.Text) & "','" & SqlText(txUserId.Text) & "','"
                    SQLStr += Now.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','N','" & SqlText(txBerthNo.Text) & "')"

                    Wstatus = Conn.Update_Insert_Delete_Data(SQLStr, SqlConn)
                Else
                    ' seq_no counts only the checked lines: if items 0, 2 and 3 are checked, they
                    ' are saved with seq_no 1, 2 and 3.
                    If lsCancel.Items.Count > 0 Then
                        For cntRow = 0 To lsCancel.Items.Count - 1
                            ContOpt = ""
                            ContBranch = ""
                            BLNo = ""
                            ContNo = ""


                            If lsCancel.Items(cntRow).Checked = True Then
                                cntTran = cntTran + 1
                                ' Reads the columns by their position in the layout built by
                                ' Set_DataGrid and SetData: 4 operator, 7 branch, 5 BL and 6
                                ' container.
                                ContOpt = lsCancel.Items(cntRow).SubItems(4).Text
                                ContBranch = lsCancel.Items(cntRow).SubItems(7).Text
                                BLNo = lsCancel.Items(cntRow).SubItems(5).Text

                                ContNo = lsCancel.Items(cntRow).SubItems(6).Text


                                SQLStr = "Insert INTO cancel_edi(seq_no,  reference_no, callsign, voyage, arrival_date, document_type,"
                                SQLStr += "received_ctrn_no, port_of_discharge,  company_tax_no, company_branch, "
                                SQLStr += " shipagent_tax_id, shipagent_branch,"
                                SQLStr += "container_opt_tax_id,container_opt_branch,  mbl_no,container_no,  reference_m, user_id, transmitted_date, status_send,Berth_no)" & _
                                    "values"
                                SQLStr += "(" & cntTran.ToString & ",'" & SqlText(txRefCancel) & "','" & SqlText(txCallsign.Text) & "','" & SqlText(txVoy.Text) & "','" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','"
                                SQLStr += SqlText(cbDoctype.Text) & "','" & SqlText(txRCNNo.Text) & "','" & SqlText(txPOD.Text) & "','" & SqlText(txComTaxNo.Text) & "','" & SqlText(txComBranch.Text) & "','"
                                SQLStr += SqlText(txShipagentId.Text) & "','" & SqlText(txShipBranch.Text) & "','" & SqlText(ContOpt) & "','" & SqlText(ContBranch) & "','" & SqlText(BLNo) & "','" & SqlText(ContNo) & "','" & SqlText(txRefNoDoc.Text) & "','" & SqlText(txUserId.Text) & "','"
                                SQLStr += Now.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','N','" & SqlText(txBerthNo.Text) & "')" '=== new ===

                                Wstatus = Conn.Update_Insert_Delete_Data(SQLStr, SqlConn)
                                ' RowsWritten remembers whether any line was written, while
                                ' Wstatus holds only the result of the last insert.
                                If Wstatus = True Then
                                    RowsWritten = True
                                End If

                            End If
                        Next
                    End If

                End If

                ' The reference is kept and the counter advanced if any row was written. If no
                ' line is checked, nothing is inserted, Wstatus stays False and the message
                ' reports failure.
                If Wstatus = True Or RowsWritten = True Then
                    txRefNo.Text = txRefCancel
                    gen.Updaterefno("CANCEL")
                End If

                ' In per-line mode the message follows the last insert only, so success is shown
                ' only when the last checked line was written.
                If Wstatus = True Then
                    MsgBox("Update Success")
                Else
                    MsgBox("Update Unsuccess")
                End If
            End If

            Conn.CloseConnection(SqlConn)

        Catch ex As Exception
            MsgBox(ex.ToString)
            Conn.CloseConnection(SqlConn)
            ' Lines already written keep their number, so the next save takes a new one.
            If RowsWritten = True Then
                gen.Updaterefno("CANCEL")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs the save first and exports only if txRefNo holds a reference afterwards, so a failed or
    ''' empty save stops the export. The file path is taken from the last profile row, and any
    ''' existing file there is deleted before writing.
    ''' </summary>
    Private Sub btExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExport.Click
        btSave_Click(sender, e)
        If txRefNo.Text = "" Then
            Exit Sub
        End If
        Dim RefMa As String
        Dim RcnNo As String
        Dim ComTax As String
        Dim ComBra As String
        Dim ShipAgent As String
        Dim ShipBra As String
        Dim ContOpe As String
        Dim Pod As String
        Dim TPEDI As String
        Dim UserEDI As String
        Dim BLNo As String
        Dim ContNo As String
        Dim ContOpeBranch As String
        Dim strExport As String = ""
        Dim sSQL As String = ""
        Dim XmlPath As String = ""
        Dim dt_Path As New DataTable
        Dim ds_Path As New DataSet
        Dim rcrd_path As Object
        Dim cnt As Integer
        Try
            sSQL = " Select * from profile "
            SqlConn = Conn.OpenConnection("")
            ds_Path = Conn.SelectDataset(sSQL, "Type", SqlConn)
            dt_Path = ds_Path.Tables("Type")
            For Each rcrd_path In dt_Path.Rows
                XmlPath = rcrd_path("cancel_xml_file").ToString
            Next
            Conn.CloseConnection(SqlConn)
            ' The old file is deleted here, so the first record below goes through WriteLog and
            ' the rest through AppendLog.
            If IO.File.Exists(XmlPath) Then
                Kill(XmlPath)
            End If
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MsgBox(ex.ToString)
            Exit Sub
        End Try


        RefMa = ""
        RcnNo = ""
        ComTax = ""
        ComBra = ""
        ShipAgent = ""
        ShipBra = ""
        Pod = ""
        TPEDI = ""
        ContOpe = ""
        ContOpeBranch = ""
        BLNo = ""
        ContNo = ""
        UserEDI = ""
        Try
            ' Each of these checks leaves before anything is written if a required box is blank.
            If Trim(txComTaxNo.Text) = "" Then
                MsgBox(" Company Tax No ไม่บันทึกค่า กรุณาแก้ไข")
                Exit Sub
            End If

            If Trim(txRCNNo.Text) = "" Then
                MsgBox(" Receive Control No. ไม่บันทึกค่า กรุณาแก้ไข")
                Exit Sub
            End If

            If Trim(txComTaxNo.Text) = "" Then
                MsgBox(" Company Tax No ไม่บันทึกค่า กรุณาแก้ไข")
                Exit Sub
            End If

            If Trim(txShipagentId.Text) = "" Then
                MsgBox(" Shipagent Tax Id ไม่บันทึกค่า กรุณาแก้ไข")
                Exit Sub
            End If

            If Trim(txUserId.Text) = "" Then
                MsgBox(" XML User ID ไม่บันทึกค่า กรุณาแก้ไข")
                Exit Sub
            End If

            ' Each field gets a fixed width: 13, 10, 17, 6, 17, 5, 17 and 6 for the common part.
            ' Branches go through FullZero, the other fields through FullSpace.
            RefMa = gen.FullSpace(txRefNo.Text, 13) '=== change ===
            RcnNo = gen.FullSpace(txRCNNo.Text, 17)
            ComTax = gen.FullSpace(txComTaxNo.Text, 17)
            ComBra = gen.FullZero(txComBranch.Text, 6)
            ShipAgent = gen.FullSpace(txShipagentId.Text, 17)
            ShipBra = gen.FullZero(txShipBranch.Text, 6)
            Pod = gen.FullSpace(txPOD.Text, 5) '=== new ===
            TPEDI = gen.FullSpace(cbDoctype.Text, 10)
            UserEDI = gen.FullSpace(txUserId.Text, 35) '=== new ===

            ' Whole-document mode writes one record. Its blank 17 and 35 slots stand where a line
            ' record has its container and BL numbers, so both kinds of record are made from
            ' widths that add up to 201.
            If rbAll.Checked = True Then
                strExport = RefMa & TPEDI & ComTax & ComBra & RcnNo & Pod & ShipAgent & ShipBra
                strExport = strExport & gen.FullSpace(txOperator.Text, 17) & gen.FullSpace(txOptBranch.Text, 6) & gen.FullSpace("", 17) & gen.FullSpace("", 35) & UserEDI
                If IO.File.Exists(XmlPath) Then
                    Wlog.AppendLog(XmlPath, strExport)
                Else
                    Wlog.WriteLog(XmlPath, strExport)
                End If
            Else
                ' One record per checked line, each repeating the common part, followed by
                ' operator 17, branch 6, container 17, BL 35 and user 35.
                For cnt = 0 To lsCancel.Items.Count - 1
                    If lsCancel.Items(cnt).Checked = True Then
                        ContOpe = gen.FullSpace(lsCancel.Items(cnt).SubItems(4).Text, 17)
                        ContOpeBranch = gen.FullSpace(lsCancel.Items(cnt).SubItems(7).Text, 6)
                        BLNo = gen.FullSpace(lsCancel.Items(cnt).SubItems(5).Text, 35)
                        ContNo = gen.FullSpace(lsCancel.Items(cnt).SubItems(6).Text, 17)
                        strExport = RefMa & TPEDI & ComTax & ComBra & RcnNo & Pod & ShipAgent & ShipBra
                        strExport = strExport & ContOpe & ContOpeBranch & ContNo & BLNo & UserEDI
                        If IO.File.Exists(XmlPath) Then
                            Wlog.AppendLog(XmlPath, strExport)
                        Else
                            Wlog.WriteLog(XmlPath, strExport)
                        End If
                    End If
                Next
            End If
            MsgBox("Export File Complete")
            MsgBox("Export File To : " & XmlPath & " Already")
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Choosing all ticks every line; in whole-document mode the save and the export ignore the
    ''' ticks and write the document as a single row.
    ''' </summary>
    Private Sub rbAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAll.CheckedChanged
        Dim cnt As Integer
        If rbAll.Checked = True Then
            If lsCancel.Items.Count > 0 Then
                For cnt = 0 To lsCancel.Items.Count - 1
                    lsCancel.Items(cnt).Checked = True
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Choosing some clears every tick, so the user must tick each line to be cancelled.
    ''' </summary>
    Private Sub rbSome_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSome.CheckedChanged
        Dim cnt As Integer
        If rbSome.Checked = True Then
            If lsCancel.Items.Count > 0 Then
                For cnt = 0 To lsCancel.Items.Count - 1
                    lsCancel.Items(cnt).Checked = False
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Once the user leaves the type box with VSED chosen, whole-document mode is forced and both
    ''' choices are locked, because VSED loads no lines. Any other type unlocks them again.
    ''' </summary>
    Private Sub cbDoctype_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDoctype.Leave
        If cbDoctype.Text = "VSED" Then
            rbAll.Checked = True
            rbSome.Checked = False
            rbAll.Enabled = False
            rbSome.Enabled = False
        Else
            rbAll.Enabled = True
            rbSome.Enabled = True
        End If
    End Sub


    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' "F3" beside the port: the port picker, as F3 opens it on the document forms.
        sPortcase = Trim(txPOD.Text)
        ' sPortcase passes the current port to the picker, and after it closes the picked value is
        ' read from sPort, which is then cleared for the next use.
        fromPort.ShowDialog()
        txPOD.Text = sPort
        sPort = ""
    End Sub

    ''' <summary>
    ''' Clears the form and its lines, so another cancellation can be selected and saved.
    ''' </summary>
    Private Sub btClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClear.Click
        emptyData()
        lsCancel.Items.Clear()
        txStatus.Text = ""
    End Sub

    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' A new document type empties the lines, so lines loaded for the old type cannot be saved
    ''' under the new one.
    ''' </summary>
    Private Sub cbDoctype_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDoctype.SelectedValueChanged
        lsCancel.Items.Clear()
    End Sub

    Private Sub lsCancel_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsCancel.ColumnClick
        lsCancel.ListViewItemSorter = lvwColumnSorter
        ' Determine whether the column is the same as the last column clicked.
        If (e.Column = lvwColumnSorter.SortColumn) Then
            ' Reverse the current sort direction for this column.
            If (lvwColumnSorter.Order = SortOrder.Ascending) Then
                lvwColumnSorter.Order = SortOrder.Descending
            Else
                lvwColumnSorter.Order = SortOrder.Ascending
            End If
        Else
            ' Set the column number that is to be sorted; the default is ascending.
            lvwColumnSorter.SortColumn = e.Column
            lvwColumnSorter.Order = SortOrder.Ascending
        End If

        ' Perform the sort with these new sort options.
        lsCancel.Sort()
    End Sub

    ''' <summary>
    ''' Ticks every line without changing the mode buttons.
    ''' </summary>
    Private Sub btSAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSAll.Click
        Dim cnt As Integer
        For cnt = 0 To lsCancel.Items.Count - 1
            lsCancel.Items(cnt).Checked = True
        Next
    End Sub

    Private Sub btDSAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDSAll.Click
        Dim cnt As Integer
        For cnt = 0 To lsCancel.Items.Count - 1
            lsCancel.Items(cnt).Checked = False
        Next
    End Sub

    ''' <summary>
    ''' Finds the next item, after the selected one, whose text or one of its subitems starts with
    ''' txBlSearch.Text. When nothing is found, FindItemWithText returns Nothing and reading Index
    ''' throws, so the Catch runs the search again from the top. The not-found message appears only
    ''' when that second search also fails; with no item selected, a miss shows nothing.
    ''' </summary>
    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click
        Dim intRow As Integer = 0
        Dim intRow1 As Integer = 0
        intRow1 = 0
        intRow = 0
        If lsCancel.SelectedItems.Count > 0 Then
            ' intRow is where the search starts, one past the current selection, and intRow1 is
            ' that selection, which is unselected once a match is found.
            intRow = lsCancel.SelectedItems(0).Index + 1
            intRow1 = lsCancel.SelectedItems(0).Index
        Else
            intRow = 0
        End If
        Try
            Dim listRow As Integer
            listRow = Me.lsCancel.FindItemWithText(txBlSearch.Text, True, intRow).Index
            If listRow >= 0 Then
                If intRow1 > 0 Then
                    lsCancel.Items(intRow1).Selected = False
                End If
                lsCancel.Refresh()
                lsCancel.Focus()
                lsCancel.Items(listRow).Selected = True
                lsCancel.EnsureVisible(listRow)
            End If
        Catch ex As Exception
            ' Searching again from the top only makes sense when the first search did not already
            ' start there.
            If intRow > 0 Then
                Try
                    lsCancel.Items(intRow - 1).Selected = False
                    Dim listRow As Integer
                    listRow = Me.lsCancel.FindItemWithText(txBlSearch.Text, True, 0).Index
                    If listRow >= 0 Then
                        If intRow1 > 0 Then
                            lsCancel.Items(intRow1).Selected = False
                        End If
                        lsCancel.Refresh()
                        lsCancel.Focus()
                        lsCancel.Items(listRow).Selected = True
                        lsCancel.EnsureVisible(listRow)
                    End If
                Catch ex1 As Exception
                    MsgBox("ไม่พบข้อมูลที่ค้นหา")
                End Try
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Clears the form, then reloads a saved cancellation if a reference number was set before the
    ''' form opened.
    ''' </summary>
    Private Sub frmCancel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FocusOnDropDown(Me)

        emptyData()
        If modGParam.sReferenceNo <> "" Then
            SetData(modGParam.sReferenceNo)
        End If
    End Sub

    ''' <summary>
    ''' Resets every header box and the arrival date to today; txStatus and the list are not touched
    ''' here, and btClear_Click clears them separately.
    ''' </summary>
    Private Sub emptyData()
        txRefNo.Text = ""

        txRefNoDoc.Text = ""
        txRCNNo.Text = ""
        txShipagentId.Text = ""
        txShipBranch.Text = ""

        txCallsign.Text = ""
        txVoy.Text = ""
        dtpArrival.Value = Today
        txBerthNo.Text = ""

        txComTaxNo.Text = ""
        txComBranch.Text = ""

        txPOD.Text = ""
        txUserId.Text = ""

        txOperator.Text = ""
        txOptBranch.Text = ""
        txOptBranch.Text = ""
    End Sub

    ''' <summary>
    ''' Reloads a saved cancellation: every cancel_edi row with that reference becomes one list
    ''' item, laid out as in Set_DataGrid. Each row also overwrites the header boxes, so the last
    ''' row's values stay. A whole-document save gives a single item with empty BL and container
    ''' columns.
    ''' </summary>
    Private Sub SetData(ByVal refno As String)
        Dim txRefnum As String
        Dim txrcn As String
        Dim txPodValue As String
        Dim txcontOpt As String
        Dim txcntOptBranch As String
        Dim txBlNoValue As String
        Dim txcont As String
        Dim CancelStatus As String
        Dim SQL_str As String
        Try
            txRefnum = ""
            txrcn = ""
            txPodValue = ""
            txcontOpt = ""
            txcntOptBranch = ""
            txBlNoValue = ""
            txcont = ""
            SqlConn = Conn.OpenConnection("")
            SQL_str = "Select * From cancel_edi where reference_no = '" & SqlText(refno) & "'"
            sSQLrec = Conn.SelectDataset(SQL_str, "cancel_edi", SqlConn)
            dt = sSQLrec.Tables("cancel_edi")
            lsCancel.Items.Clear()
            For Each dr In dt.Rows

                cbDoctype.Text = dr("document_type").ToString
                txRefNo.Text = dr("reference_no").ToString
                txRefNoDoc.Text = dr("reference_m").ToString
                txRefnum = dr("reference_m").ToString
                txRCNNo.Text = dr("received_ctrn_no").ToString
                txrcn = dr("received_ctrn_no").ToString
                txShipagentId.Text = dr("shipagent_tax_id").ToString
                txShipBranch.Text = dr("shipagent_branch").ToString
                If txShipBranch.Text = "" Then
                    txShipBranch.Text = "000000"
                End If
                txCallsign.Text = dr("callsign").ToString
                txVoy.Text = dr("voyage").ToString

                dtpArrival.Value = CDate(dr("arrival_date").ToString())
                txBerthNo.Text = dr("Berth_no").ToString


                txComTaxNo.Text = dr("company_tax_no").ToString
                txComBranch.Text = dr("company_branch").ToString
                txPOD.Text = dr("port_of_discharge").ToString
                txPodValue = dr("port_of_discharge").ToString
                txUserId.Text = dr("user_id").ToString
                txOperator.Text = dr("container_opt_tax_id").ToString
                txcontOpt = dr("container_opt_tax_id").ToString
                txOptBranch.Text = dr("container_opt_branch").ToString
                If txOptBranch.Text = "" Then
                    txOptBranch.Text = "000000"
                End If
                txcntOptBranch = txOptBranch.Text
                txBlNoValue = dr("mbl_no").ToString
                txcont = dr("container_no").ToString
                CancelStatus = dr("status_send").ToString
                ' status_send "A" shows as accepted, while "S", "N" and "E" all show as not
                ' accepted; any other value leaves txStatus as it was.
                If CancelStatus = "A" Then
                    txStatus.Text = "Cancel Accept"
                ElseIf CancelStatus = "S" Then
                    txStatus.Text = "Cancel No Accept"
                ElseIf CancelStatus = "N" Then
                    txStatus.Text = "Cancel No Accept"
                ElseIf CancelStatus = "E" Then
                    txStatus.Text = "Cancel No Accept"
                End If
                AnyData = {"", txRefnum, txrcn, txPodValue, txcontOpt, txBlNoValue, txcont, txcntOptBranch}
                wItem = New ListViewItem(AnyData)
                Me.lsCancel.Items.Add(wItem)
            Next
            Conn.CloseConnection(SqlConn)

        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            emptyData()
            lsCancel.Items.Clear()
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sorts lsCancel on the column set in SortColumn, in the direction set in Order. Order starts
    ''' as None, and until a header click sets a direction every pair counts as equal.
    ''' </summary>
    Public Class ListViewColumnSorter
        Implements IComparer

        Private ColumnToSort As Integer

        Private OrderOfSort As SortOrder

        Private ObjectCompare As CaseInsensitiveComparer

        Public Sub New()
            ' Initialize the column to '0'.
            ColumnToSort = 0

            ' Initialize the sort order to 'none'.
            OrderOfSort = SortOrder.None

            ' Initialize the CaseInsensitiveComparer object.
            ObjectCompare = New CaseInsensitiveComparer

        End Sub

        ''' <summary>
        ''' Compares as numbers when both cells parse as Decimal, and otherwise as text without
        ''' regard to case. For example "10" and "9" sort as 9 then 10, but "A10" comes before "A9".
        ''' Decimal.TryParse uses the current culture.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare

            Dim compareResult As Integer
            Dim listviewX As ListViewItem
            Dim listviewY As ListViewItem
            Dim decimalX As Decimal
            Dim decimalY As Decimal

            ' Cast the objects to be compared to ListViewItem objects.
            listviewX = x
            listviewY = y

            ' Compare the two items.
            decimalX = New Decimal
            ' Any exception, such as a column index past an item's subitems, leaves compareResult
            ' at 0, so that pair counts as equal.
            Try
                decimalY = New Decimal
                ' if the values can be parsed as numeric values, perform a numeric comparison
                ' otherwise, perform a literal comparison
                If Decimal.TryParse(listviewX.SubItems(ColumnToSort).Text, decimalX) AndAlso _
                   Decimal.TryParse(listviewY.SubItems(ColumnToSort).Text, decimalY) Then
                    compareResult = Decimal.Compare(CDec(listviewX.SubItems(ColumnToSort).Text), CDec(listviewY.SubItems(ColumnToSort).Text))
                Else
                    compareResult = ObjectCompare.Compare(listviewX.SubItems(ColumnToSort).Text, listviewY.SubItems(ColumnToSort).Text)
                End If
            Catch ex As Exception
                ' ignore any values that cannot be compared
            End Try

            ' Calculate the correct return value based on the object 
            ' comparison.
            If (OrderOfSort = SortOrder.Ascending) Then
                Return compareResult
            ElseIf (OrderOfSort = SortOrder.Descending) Then
                ' Descending sort is selected; return negative result of compare operation.
                Return (-compareResult)
            Else
                ' Return '0' to indicate that they are equal.
                Return 0
            End If
        End Function

        ''' <summary>
        ''' Set by lsCancel_ColumnClick to the clicked column before it calls Sort.
        ''' </summary>
        Public Property SortColumn() As Integer
            Set(ByVal Value As Integer)
                ColumnToSort = Value
            End Set
            Get
                Return ColumnToSort
            End Get
        End Property

        Public Property Order() As SortOrder
            Set(ByVal Value As SortOrder)
                OrderOfSort = Value
            End Set
            Get
                Return OrderOfSort
            End Get
        End Property
    End Class
End Class
