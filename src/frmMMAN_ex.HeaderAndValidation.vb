' Sets up the manifest list view, checks port, shed, weight-unit and package codes, and loads a
' header record by reference number into the form's controls. Each validator treats a blank code
' as valid and returns False if any exception occurs. Validators open the shared SqlConn through
' Conn and close it on both the normal and the error path. SetDataToUI reads hman_edi rows, then
' resolves the agent and container operator names and branches from shipagent, closing and
' reopening the same shared connection around each lookup.
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Web.Mail
Imports System.IO
Imports System.Data.OleDb


Partial Public Class frmMMAN_ex
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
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
#End Region

#Region " Win Form Designer "

    ''' <summary>
    ''' Rebuilds the list view from scratch, because Clear removes both columns and items. Columns
    ''' with width 0 (the first blank one, Reference, seq, Tax No and Agent Code) still hold row
    ''' data but stay hidden. Column indexes follow the order added here, so inserting or moving a
    ''' column shifts every later index.
    ''' </summary>
    Private Sub HeadAllTab()
        With Me.lsMMAN
            .Clear()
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
            ' Gives each row a checkbox, so rows can be ticked as well as selected.
            .CheckBoxes = True
        End With
    End Sub

#End Region

    ''' <summary>
    ''' Returns True for a blank code, or when the port lookup finds the code. Any positive value
    ''' from Conn.SelectData counts as a match. Any exception gives False.
    ''' </summary>
    Private Function ValidatePort(ByVal Port As String) As Boolean

        Dim cnt As Integer
        Dim Sql As String
        Try
            SqlConn = Conn.OpenConnection("")

            If Port = "" Then
                ValidatePort = True
            Else
                ' Doubling single quotes keeps a code that contains an apostrophe inside the SQL
                ' string literal.
                Sql = "Select * From port Where port_code = '" & Replace(Port, "'", "''") & "'"
                cnt = Conn.SelectData(Sql, "cnt", SqlConn)
                If cnt > 0 Then
                    ValidatePort = True
                Else
                    ValidatePort = False
                End If
            End If

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ValidatePort = False
            Conn.CloseConnection(SqlConn)
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as ValidatePort, but checks lodgement_code in port_lodgement. The parameter is
    ''' named Port but carries the shed code.
    ''' </summary>
    Private Function ValidateShed(ByVal Port As String) As Boolean

        Dim cnt As Integer
        Dim Sql As String
        Try
            SqlConn = Conn.OpenConnection("")

            If Port = "" Then
                ValidateShed = True
            Else
                Sql = "Select * From port_lodgement Where lodgement_code = '" & Replace(Port, "'", "''") & "'"
                cnt = Conn.SelectData(Sql, "cnt", SqlConn)
                If cnt > 0 Then
                    ValidateShed = True
                Else
                    ValidateShed = False
                End If
            End If

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ValidateShed = False
            Conn.CloseConnection(SqlConn)
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Checks the unit against a fixed list rather than a table. UCase makes the test
    ''' case-insensitive, so "kgm" gives True and "LBS" gives False. A blank unit gives True.
    ''' </summary>
    Private Function ValidateWT(ByVal WT As String) As Boolean

        Try
            SqlConn = Conn.OpenConnection("")

            If WT = "" Then
                ValidateWT = True
            Else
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
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as ValidatePort, checking the package unit against G_UNITC in RFPKG.
    ''' </summary>
    Private Function ValidatePack(ByVal pk As String) As Boolean

        Dim cnt As Integer
        Dim Sql As String
        Try
            SqlConn = Conn.OpenConnection("")

            If pk = "" Then
                ValidatePack = True
            Else
                Sql = "Select * From RFPKG Where G_UNITC = '" & Replace(pk, "'", "''") & "'"
                cnt = Conn.SelectData(Sql, "cnt", SqlConn)
                If cnt > 0 Then
                    ValidatePack = True
                Else
                    ValidatePack = False
                End If
            End If

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ValidatePack = False
            Conn.CloseConnection(SqlConn)
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Fills the header controls from hman_edi for refNo. If several rows match, each row
    ''' overwrites the same controls, so the last row's values remain. If no row matches, the header
    ''' controls are left unchanged.
    ''' </summary>
    Private Sub SetDataToUI(ByVal refNo As String)

        Dim Sql As String
        Try
            SqlConn = Conn.OpenConnection("")

            Sql = "Select * From hman_edi where reference_no = '" & Replace(refNo, "'", "''") & "'"

            sSQLrec = Conn.SelectDataset(Sql, "hman_edi", SqlConn)

            dt = sSQLrec.Tables("hman_edi")

            For Each dr In dt.Rows

                Dim strFilter As String = ""

                txRefno.Text = refNo
                txRCVNo.Text = dr("received_ctrn_no").ToString

                txCallsign.Text = dr("callsign").ToString


                Dim pro As String = ""

                ' Only the value "22" maps to EXPORT. Any other value, including blank, shows
                ' IMPORT.
                If dr("processing_indicator").ToString = "22" Then
                    pro = "EXPORT"
                Else
                    pro = "IMPORT"
                End If

                txProcess.Text = pro

                txVoy.Text = dr("voyage").ToString

                Dim dsx As New DataSet
                Dim dtx As New DataTable

                Dim strSqlx As String
                ' Looks up the agent by company tax number first. If that finds no row, the code
                ' falls back to a lookup by shipagent_code.
                strSqlx = " Select * from shipagent where tax_id = '" & Replace(dr("company_tax_no").ToString, "'", "''") & "'"

                Conn.CloseConnection(SqlConn)
                SqlConn = Conn.OpenConnection("")

                dsx = Conn.SelectDataset(strSqlx, "shipagent", SqlConn)
                dtx = dsx.Tables("shipagent")

                If dtx.Rows.Count = 0 Then
                    strSqlx = " Select * from shipagent where shipagent_code = '" & Replace(dr("shipagent_code").ToString, "'", "''") & "'"
                    Conn.CloseConnection(SqlConn)
                    SqlConn = Conn.OpenConnection("")
                    dsx = Conn.SelectDataset(strSqlx, "shipagent", SqlConn)
                    dtx = dsx.Tables("shipagent")
                End If
                Conn.CloseConnection(SqlConn)

                strFilter = " Select tax_id from shipagent where tax_id = '" & Replace(dr("company_tax_no").ToString, "'", "''") & "'"
                ' Passes a query filtered to the record's company tax number, with txShipId as the
                ' target control.
                Set_Dropdown2(strFilter, "container_opt", txShipId, "tax_id")
                txShipBranch.Text = dr("company_branch").ToString

                ' If several agents match, the last row sets the name. The agent's branch is used
                ' only when the record's own company_branch is blank.
                For Each drx As Object In dtx.Rows
                    txShipName.Text = drx("shipagent_name").ToString
                    If Trim(txShipBranch.Text) = "" Then
                        txShipBranch.Text = drx("shipagent_branch").ToString
                    End If
                Next

                strFilter = " Select tax_id from shipagent where tax_id = '" & Replace(dr("container_opt_tax_id").ToString, "'", "''") & "'"
                ' Same pattern for the container operator, using container_opt_tax_id with
                ' cbOperator as the target.
                Set_Dropdown2(strFilter, "container_opt", cbOperator, "tax_id")
                txOptBranch.Text = dr("container_opt_branch").ToString

                strSqlx = " Select * from shipagent where tax_id = '" & Replace(dr("container_opt_tax_id").ToString, "'", "''") & "'"
                SqlConn = Conn.OpenConnection("")
                dsx = Conn.SelectDataset(strSqlx, "container_optnm", SqlConn)
                dtx = dsx.Tables("container_optnm")

                ' The operator name comes from the operator's tax id, with no shipagent_code
                ' fallback. The operator's branch fills txOptBranch only when container_opt_branch
                ' is blank.
                For Each drx As Object In dtx.Rows
                    txOptName.Text = drx("shipagent_name").ToString
                    If Trim(txOptBranch.Text) = "" Then
                        txOptBranch.Text = drx("shipagent_branch").ToString
                    End If
                Next

                Conn.CloseConnection(SqlConn)

                txUserId.Text = dr("user_id").ToString
                ' The text is converted implicitly to a Date. A blank or unparseable arrival_date,
                ' or one outside the picker's range, throws, and the Catch shows the error and
                ' skips the remaining fields.
                dtpArrival.Value = dr("arrival_date").ToString

                txBerthNo.Text = dr("Berth_no").ToString

            Next

            'Sub File
            SqlConn = Conn.OpenConnection("")

            ' Reloads the shared sSQLrec and dt with the B/L rows for the same reference,
            ' replacing the header table read above.
            Sql = "Select * From hman_bl_edi where reference_no = '" & Replace(refNo, "'", "''") & "'"

            sSQLrec = Conn.SelectDataset(Sql, "hman_bl_edi", SqlConn)

            dt = sSQLrec.Tables("hman_bl_edi")

            For Each dr In dt.Rows
            Next

            Conn.CloseConnection(SqlConn)

        Catch ex As Exception
            ' On any failure the connection is closed and the message is shown. Controls filled
            ' before the failure keep their new values, and the remaining fields keep what they
            ' showed before.
            Conn.CloseConnection(SqlConn)
            MsgBox(ex.Message)
        End Try
    End Sub


End Class
