' Form code that sets up the all-items list view, checks entered codes against lookup tables or a
' fixed unit list, and loads one reference's header data into the form's controls. Each validator
' opens a connection through Conn, treats an empty value as valid, checks the value, closes the
' connection and returns False on any exception. SetDataToUI reads hman_edi rows for a reference,
' then looks up ship agent and container operator details in shipagent to fill the name and branch
' fields. These members share form-level state (SqlConn, sSQLrec, dt, dr), so each call overwrites
' what the previous one left there.
Partial Public Class frmMMAN
    Inherits System.Windows.Forms.Form

    Private WithEvents btReSeq As System.Windows.Forms.Button
    Private WithEvents txApplicant_all As System.Windows.Forms.TextBox
    Private WithEvents txNotify_all As System.Windows.Forms.TextBox
    Private WithEvents txCnee_all As System.Windows.Forms.TextBox
    Private WithEvents txShipper_all As System.Windows.Forms.TextBox
    Private WithEvents Button1 As System.Windows.Forms.Button
    Private WithEvents txResponse As System.Windows.Forms.TextBox
    Private WithEvents Label43 As System.Windows.Forms.Label
    Private WithEvents btCopyRef As System.Windows.Forms.Button
    Private WithEvents txStatus_b2b As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Clear drops both items and columns, so the list is rebuilt empty. Zero-width columns (blank,
    ''' Reference, seq, Tax No, Agent Code) are hidden but still hold their index positions, so
    ''' SubItems indexes follow this exact order.
    ''' </summary>
    Private Sub HeadAllTab()
        lsMMAN.Clear()
        With lsMMAN
            .Columns.Add("", 0, HorizontalAlignment.Center)
            .Columns.Add("Reference", 0, HorizontalAlignment.Center)
            .Columns.Add("seq", 0, HorizontalAlignment.Center)
            .Columns.Add("Container Operator", 250, HorizontalAlignment.Center)
            .Columns.Add("Tax No", 0, HorizontalAlignment.Center)
            .Columns.Add("Branch", 70, HorizontalAlignment.Center)
            .Columns.Add("No of HBL", 150, HorizontalAlignment.Center)
            .Columns.Add("No of Container", 150, HorizontalAlignment.Center)
            .Columns.Add("Gross Weight", 150, HorizontalAlignment.Center)
            .Columns.Add("Gross Unit", 100, HorizontalAlignment.Center)
            .Columns.Add("No of Package", 150, HorizontalAlignment.Center)
            .Columns.Add("Package Unit", 100, HorizontalAlignment.Center)
            .Columns.Add("Agent Code", 0, HorizontalAlignment.Center)
            .Columns.Add("Status", 100, HorizontalAlignment.Center)
            .View = View.Details
            .GridLines = True
            ' Check boxes let rows be ticked in the list.
            .CheckBoxes = True
        End With
    End Sub
    ''' <summary>
    ''' An empty code passes without a query; otherwise the code is valid only when SelectData
    ''' returns a count above zero.
    ''' </summary>
    Private Function ValidatePort(ByVal Port As String) As Boolean
        Dim cntp As Integer
        Dim sSQL As String
        Try
            SqlConn = Conn.OpenConnection("")

            If Port = "" Then
                ValidatePort = True
            Else
                ' Doubling single quotes keeps a code like O'X one literal, 'O''X', inside the SQL
                ' string.
                sSQL = "Select * From port Where port_code = '" & Replace(Port, "'", "''") & "'"
                cntp = Conn.SelectData(sSQL, "cnt", SqlConn)
                If cntp > 0 Then
                    ValidatePort = True
                Else
                    ValidatePort = False
                End If
            End If

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ' Any failure, including a failed open, is reported as invalid rather than raised.
            ValidatePort = False
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as ValidatePort, but the code must exist as a lodgement_code in port_lodgement.
    ''' </summary>
    Private Function ValidateShed(ByVal Port As String) As Boolean
        Dim cntp As Integer
        Dim sSQL As String
        Try
            SqlConn = Conn.OpenConnection("")

            If Port = "" Then
                ValidateShed = True
            Else
                sSQL = "Select * From port_lodgement Where lodgement_code = '" & Replace(Port, "'", "''") & "'"
                cntp = Conn.SelectData(sSQL, "cnt", SqlConn)
                If cntp > 0 Then
                    ValidateShed = True
                Else
                    ValidateShed = False
                End If
            End If

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ValidateShed = False
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Checks the unit against a fixed list, ignoring case: "kgm" becomes "KGM" and passes, while
    ''' "LBS" fails. The opened connection is not used by the check.
    ''' </summary>
    Private Function ValidateWT(ByVal WT As String) As Boolean

        Try
            SqlConn = Conn.OpenConnection("")

            If WT = "" Then
                ValidateWT = True
            Else
                ' VB's Or evaluates every operand; each one is a plain comparison, so the result
                ' is the same.
                If UCase(WT) = "KGM" Or UCase(WT) = "TNE" Or UCase(WT) = "GRM" Or UCase(WT) = "CTM" Or UCase(WT) = "MTQ" Then
                    ValidateWT = True
                Else
                    ValidateWT = False
                End If
            End If

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ValidateWT = False
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' A package unit is valid when it is empty or found as G_UNITC in RFPKG.
    ''' </summary>
    Private Function ValidatePack(ByVal pk As String) As Boolean
        Dim cntp As Integer
        Dim sSQL As String
        Try
            SqlConn = Conn.OpenConnection("")

            If pk = "" Then
                ValidatePack = True
            Else
                sSQL = "Select * From RFPKG Where G_UNITC = '" & Replace(pk, "'", "''") & "'"
                cntp = Conn.SelectData(sSQL, "cnt", SqlConn)
                If cntp > 0 Then
                    ValidatePack = True
                Else
                    ValidatePack = False
                End If
            End If

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ValidatePack = False
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Fills the header fields for one reference. If several hman_edi rows share it, each pass
    ''' overwrites the fields, so the last row wins. If none match, the form keeps its previous
    ''' values. Any error is caught below, shown to the user, and loading stops.
    ''' </summary>
    Private Sub SetDataToUI(ByVal refNo As String)
        Dim strSQL, sSQL As String
        Dim sSQLset As DataSet
        Dim dtb As DataTable
        Dim sW As String
        Dim dtrequest As Object
        Dim dtrequest2 As Object
        Try
            SqlConn = Conn.OpenConnection("")

            ' The result goes into the form-level sSQLrec and dt, replacing whatever they held.
            strSQL = "Select * From hman_edi where reference_no = '" & Replace(refNo, "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(strSQL, "hman_edi", SqlConn)
            dt = sSQLrec.Tables("hman_edi")

            For Each dr In dt.Rows
                sW = ""

                ' The reference field is set inside the loop, so with no matching row it is not
                ' updated either.
                txRefno.Text = refNo
                txRCVNo.Text = dr("received_ctrn_no").ToString
                txCallsign.Text = dr("callsign").ToString
                txProcess.Text = dr("processing_indicator").ToString
                txVoy.Text = dr("voyage").ToString

                sSQLset = New DataSet
                dtb = New DataTable
                ' The ship agent is looked up first by the row's company tax number. Only when no
                ' row matches does it fall back to shipagent_code.
                sSQL = " Select * from shipagent where tax_id = '" & Replace(dr("company_tax_no").ToString, "'", "''") & "'"
                SqlConn = Conn.OpenConnection("")
                sSQLset = Conn.SelectDataset(sSQL, "shipagent", SqlConn)
                dtb = sSQLset.Tables("shipagent")

                If dtb.Rows.Count = 0 Then
                    sSQL = " Select * from shipagent where shipagent_code = '" & Replace(dr("shipagent_code").ToString, "'", "''") & "'"
                    SqlConn = Conn.OpenConnection("")
                    sSQLset = Conn.SelectDataset(sSQL, "shipagent", SqlConn)
                    dtb = sSQLset.Tables("shipagent")
                End If
                Conn.CloseConnection(SqlConn)

                sW = " Select tax_id from shipagent where tax_id = '" & Replace(dr("company_tax_no").ToString, "'", "''") & "'"
                ' The query returns only the row's own tax_id if it exists in shipagent; the
                ' result is handed to Set_Dropdown2 with txShipId as the target.
                Call Set_Dropdown2(sW, "container_opt", txShipId, "tax_id")

                txShipBranch.Text = dr("company_branch").ToString

                ' With several matching agents the last name wins. The agent's branch is used only
                ' while the stored company_branch is blank, so the first non-blank agent branch
                ' sticks.
                For Each dtrequest In dtb.Rows
                    txShipName.Text = dtrequest("shipagent_name").ToString
                    If Trim(txShipBranch.Text) = "" Then
                        txShipBranch.Text = dtrequest("shipagent_branch").ToString
                    End If
                Next

                sW = " Select tax_id from shipagent where tax_id = '" & Replace(dr("container_opt_tax_id").ToString, "'", "''") & "'"
                ' Same pattern as the ship agent dropdown above, but keyed on the container
                ' operator's tax number and aimed at cbOperator.
                Call Set_Dropdown2(sW, "container_opt", cbOperator, "tax_id")

                txOptBranch.Text = dr("container_opt_branch").ToString

                ' The operator's name and branch come from shipagent by container_opt_tax_id only.
                ' Unlike the ship agent, there is no fallback by code, so an unmatched tax number
                ' leaves txOptName unchanged.
                sSQL = " Select * from shipagent where tax_id = '" & Replace(dr("container_opt_tax_id").ToString, "'", "''") & "'"
                SqlConn = Conn.OpenConnection("")
                sSQLset = Conn.SelectDataset(sSQL, "container_optnm", SqlConn)
                dtb = sSQLset.Tables("container_optnm")

                For Each dtrequest2 In dtb.Rows
                    txOptName.Text = dtrequest2("shipagent_name").ToString
                    If Trim(txOptBranch.Text) = "" Then
                        txOptBranch.Text = dtrequest2("shipagent_branch").ToString
                    End If
                Next
                Conn.CloseConnection(SqlConn)

                txUserId.Text = dr("user_id").ToString

                ' CDate throws on a blank or unparseable arrival_date. The catch below then stops
                ' loading, so Berth_no and any later rows are skipped.
                dtpArrival.Value = CDate(dr("arrival_date").ToString)
                txBerthNo.Text = dr("Berth_no").ToString
            Next

            SqlConn = Conn.OpenConnection("")
            ' This query reuses the shared sSQLrec and dt, so after the call they hold hman_bl_edi
            ' data, not hman_edi.
            sSQL = "Select * From hman_bl_edi where reference_no = '" & Replace(refNo, "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(sSQL, "hman_bl_edi", SqlConn)
            dt = sSQLrec.Tables("hman_bl_edi")

            For Each dr In dt.Rows

            Next
            Conn.CloseConnection(SqlConn)

        Catch ex As Exception
            ' The connection is closed before the dialog so it is not held open while the message
            ' waits for the user.
            Conn.CloseConnection(SqlConn)
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
