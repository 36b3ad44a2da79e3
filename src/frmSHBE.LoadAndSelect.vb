' Loads a stored manifest amendment into the form and lets the user open the change dialog that
' matches its document type. SetDataToUI fills the header fields from one rmman_edi record, then
' overrides the company and ship-agent identity from the profile and shipagent tables.
' Set_DataGrid lists the matching rmman_edi_det rows in lsDetail. btSelect_Click stores the
' current references in shared variables, shows the dialog for the chosen doc type, and then
' reloads both the header and the grid. Every query is built from text in which single quotes are
' doubled, so quotes in the input stay inside the SQL literal.
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient


Partial Public Class frmSHBE
    Inherits System.Windows.Forms.Form

    Private Sub SetDataToUI(ByVal refNo As String)
        Try
            ' The connection opened here is closed and reopened before the profile lookups, and
            ' closed again after the loop and in the Catch, which swallows any error without a
            ' message.
            SqlConn = Conn.OpenConnection("")
            Dim sSQL As String = "Select * From rmman_edi where reference_no = '" & Replace(refNo, "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(sSQL, "rmman_edi", SqlConn)
            dt = sSQLrec.Tables("rmman_edi")

            For Each dr In dt.Rows
                cbDoctype.Text = dr("doctype").ToString
                txRefNo.Text = dr("reference_no").ToString
                txRefNoDoc.Text = dr("refer_referenceno").ToString
                txRCNNo.Text = dr("received_ctrn_no").ToString
                txComTaxNo.Text = dr("company_tax_no").ToString
                txComBranch.Text = dr("company_branch").ToString 'TRADER_BRANCH_CODE
                txShipId.Text = dr("shipagent_tax_no").ToString
                txShipBranch.Text = dr("shipagent_branch").ToString 'SHIPAGENT_BRANCH_CODE
                ' A missing branch is shown as "000000"; the same default is applied again after
                ' every lookup that can overwrite a branch.
                If txComBranch.Text = "" Then txComBranch.Text = "000000"
                If txShipBranch.Text = "" Then txShipBranch.Text = "000000"
                txCallsign.Text = dr("callsign").ToString
                txVessel.Text = dr("vessel").ToString
                txVoy.Text = dr("voyage").ToString
                ' CDate raises on an empty or unparseable date, so the Catch ends the load and the
                ' fields after this one stay as they were.
                dtpArrival.Value = CDate(dr("arrival_date").ToString)
                txPOD.Text = dr("pod_pol").ToString
                Dim sProcess As String = ""
                ' Only codes 22, 23, 24 and 28 map to a process name; any other code leaves
                ' cbProcess blank.
                If dr("processing_indicator").ToString = "22" Then
                    sProcess = "EXPORT"
                ElseIf dr("processing_indicator").ToString = "23" Then
                    sProcess = "IMPORT"
                ElseIf dr("processing_indicator").ToString = "24" Then
                    sProcess = "TRANSIT"
                ElseIf dr("processing_indicator").ToString = "28" Then
                    sProcess = "TRANSHIPMENT"
                End If
                ' The mode of transport comes from its own column (the processing indicator never holds
                ' 1, 3 or 4), so a reloaded amendment exports it again.
                If dr("mod_of_transport").ToString = "1" Then
                    cbModTran.Text = "MARITIME"
                ElseIf dr("mod_of_transport").ToString = "3" Then
                    cbModTran.Text = "TRAIN"
                ElseIf dr("mod_of_transport").ToString = "4" Then
                    cbModTran.Text = "AIR"
                End If
                cbProcess.Text = sProcess
                txUserId.Text = dr("xml_user_id").ToString

                Dim sSQLR As String
                Dim ds As New DataSet
                Dim dt As New DataTable

                Dim sSQLS As String
                Dim dsS As New DataSet
                Dim dtS As New DataTable

                ' The profile and shipagent lookups run once for every header row and replace the
                ' company values read above.
                sSQLR = " Select * from profile "
                Conn.CloseConnection(SqlConn)
                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(sSQLR, "profile", SqlConn)
                dt = ds.Tables("profile")
                sSQLS = ""
                ' Inside this loop dr is a new loop variable holding the profile row; after the
                ' loop dr is the header row again.
                For Each dr As Object In dt.Rows
                    ' Without a company tax number on the profile, the identity comes from the
                    ' agent found by shipagent_code. For example, a matching agent with an empty
                    ' branch gives its tax_id and "000000". Otherwise the profile's tax number is
                    ' used and the agent is matched by tax_id, which supplies the branch and the
                    ' name.
                    If dr("company_tax_no").ToString = "" Then
                        sSQLS = " Select * from shipagent where shipagent_code = '" & Replace(dr("shipagent_code").ToString, "'", "''") & "'"
                        dsS = Conn.SelectDataset(sSQLS, "shipagent_code", SqlConn)
                        dtS = dsS.Tables("shipagent_code")
                        For Each dr1 As Object In dtS.Rows
                            txComTaxNo.Text = dr1("tax_id").ToString
                            txComBranch.Text = dr1("shipagent_branch").ToString
                            If txComBranch.Text = "" Then txComBranch.Text = "000000"
                        Next
                    Else
                        txComTaxNo.Text = dr("company_tax_no").ToString
                        sSQLS = " Select * from shipagent where tax_id = '" & Replace(dr("company_tax_no").ToString, "'", "''") & "'"
                        dsS = Conn.SelectDataset(sSQLS, "shipagent_tax", SqlConn)
                        dtS = dsS.Tables("shipagent_tax")
                        For Each dr1 As Object In dtS.Rows
                            txComBranch.Text = dr1("shipagent_branch").ToString
                            txComName.Text = dr1("shipagent_name").ToString
                            If txComBranch.Text = "" Then txComBranch.Text = "000000"
                        Next
                    End If
                    ' If there are several profile rows, the last one processed sets the company
                    ' fields and the user id.
                    txUserId.Text = dr("xml_user_id").ToString
                Next


                ' The ship agent is matched on the header's shipagent_tax_no to supply the agent
                ' name shown in txShipName.
                sSQLS = " Select * from shipagent where tax_id = '" & Replace(dr("shipagent_tax_no").ToString, "'", "''") & "'"
                dsS = Conn.SelectDataset(sSQLS, "tax_id", SqlConn)
                dtS = dsS.Tables("tax_id")
                For Each dr1 As Object In dtS.Rows
                    ' The branch stored on the header wins; the agent's own branch fills it only
                    ' when the header has none.
                    If dr("shipagent_branch").ToString = "" Then txShipBranch.Text = dr1("shipagent_branch").ToString
                    txShipName.Text = dr1("shipagent_name").ToString
                    If txShipBranch.Text = "" Then txShipBranch.Text = "000000"
                Next
                Conn.CloseConnection(SqlConn)

                txPOD.Text = dr("pod_pol").ToString


                ' The doc type is locked once a record is loaded, and the detail groups are
                ' enabled to match it.
                cbDoctype.Enabled = False
                EnableGroupDetail(cbDoctype.Text)
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub

    ''' <summary>
    ''' When sTaxno is given, only detail rows whose operator tax number begins with it are listed.
    ''' </summary>
    Private Sub Set_DataGrid(ByVal refNo As String, Optional ByVal sTaxno As String = "")
        Try
            SqlConn = Conn.OpenConnection("")
            Dim sAction As String = ""
            Dim sLabelStatus As String = ""
            Dim sSeqNo As String = ""
            Dim sTax As String = ""
            Dim sBranch As String = ""
            Dim sNOHBL As String = ""
            Dim sBlNo As String = ""
            Dim sContainer As String = ""
            Dim i As Integer = 0
            Dim sSQL As String = "Select * From rmman_edi_det where reference_no = '" & Replace(refNo, "'", "''") & "'"
            If Not Trim(sTaxno) = "" Then
                ' The trailing % makes this a prefix match; for example, "0105" matches
                ' "0105551234567".
                sSQL = sSQL & " and operator_tax_no like '" & Replace(sTaxno, "'", "''") & "%'"
            End If

            sSQLrec = Conn.SelectDataset(sSQL, "rmman_edi_det", SqlConn)
            dt = sSQLrec.Tables("rmman_edi_det")

            lsDetail.Items.Clear()
            ' The summary counts every fetched row, so it always equals the number of items added
            ' below.
            txSummary.Text = dt.Rows.Count.ToString & " Records"
            For Each dr In dt.Rows
                i += 1
                sSeqNo = dr("seq_no").ToString
                sAction = dr("action").ToString
                If IsDBNull(dr("operator_tax_no").ToString) Or dr("operator_tax_no").ToString = "" Then
                    sTax = ""
                Else
                    sTax = dr("operator_tax_no").ToString
                End If
                ' An empty operator branch falls back to the branch currently typed in
                ' txOptBranch.
                If IsDBNull(dr("operator_branch").ToString) Or dr("operator_branch").ToString = "" Then
                    sBranch = txOptBranch.Text
                Else
                    sBranch = dr("operator_branch").ToString
                    If sBranch = "" Then sBranch = "000000"
                End If
                sNOHBL = dr("NOHBL").ToString
                sBlNo = dr("bl_no").ToString
                sContainer = dr("container_no").ToString

                ' Single-letter status codes become words for display; an unknown code is shown
                ' unchanged.
                sLabelStatus = dr("label_status").ToString
                If sLabelStatus = "A" Then
                    sLabelStatus = "Accept"
                ElseIf sLabelStatus = "E" Then
                    sLabelStatus = "Error"
                ElseIf sLabelStatus = "R" Then
                    sLabelStatus = "Resend"
                ElseIf sLabelStatus = "N" Then
                    sLabelStatus = "New"
                ElseIf sLabelStatus = "C" Then
                    sLabelStatus = "Cancel"
                ElseIf sLabelStatus = "S" Then
                    sLabelStatus = "Send"
                End If

                ' The first column is left blank, and the remaining values follow the lsDetail
                ' column order: seq, status, action, tax, branch, HBL count, B/L and container.
                AnyData = New String() {"", sSeqNo, sLabelStatus, sAction, sTax, sBranch, sNOHBL, sBlNo, sContainer}
                wItem = New ListViewItem(AnyData)
                lsDetail.Items.Add(wItem)
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSelect.Click
        ' A doc type is required because it decides which change dialog opens.
        If cbDoctype.Text = "" Then
            MsgBox("เลือก Doc Type ก่อนทำการ Change Manifest")
            cbDoctype.Select()
            Exit Sub
        End If
        ' These shared variables pass the current references and doc type to the dialog that is
        ' about to open.
        sReferenceNo = txRefNo.Text
        sDocReferenceNo = txRefNoDoc.Text
        sCaseSelectVSL = Trim(cbDoctype.Text)

        If Trim(cbDoctype.Text) = "VSED" Then
            frmChgVSED.ShowDialog()
        ElseIf Trim(cbDoctype.Text) = "SAOPER" Then
            frmChgSAOPER.ShowDialog()
        ElseIf Trim(cbDoctype.Text) = "MMAN" Then
            frmChgMMAN.ShowDialog()
        ElseIf Trim(cbDoctype.Text) = "CLIS" Then
            frmChgCLIS.ShowDialog()
        End If
        ' The form reloads only if sReferenceNo is still non-empty after the dialog closes.
        If Not sReferenceNo = "" Then
            SetDataToUI(sReferenceNo)
            Call Set_DataGrid(sReferenceNo)
        End If
        ' Clearing the shared reference keeps a later dialog from picking up this record.
        sReferenceNo = ""
        Exit Sub
    End Sub

End Class
