' Helpers for the manifest form that load one mman_edi record into the form's controls, check
' port, weight-unit and package codes, screen text for characters above code 128 or characters XML
' cannot carry, and set up the list view's columns. The database checks and the loader each open a
' connection through Conn and store it in SqlConn, replacing whatever it held. They close it on
' both the success path and the error path. Each validator treats an empty string as valid and
' returns False when anything throws.
Imports System.Text.RegularExpressions

Partial Public Class frmSOAMAN_ex
    Inherits System.Windows.Forms.Form

    Private WithEvents txStatus_bkk As System.Windows.Forms.TextBox
    Private WithEvents txStatus_md As System.Windows.Forms.TextBox
    Private WithEvents txStatus_lcb As System.Windows.Forms.TextBox
    Private WithEvents Label20 As System.Windows.Forms.Label
    Private WithEvents txStatus As System.Windows.Forms.TextBox
    Private WithEvents txResponse As System.Windows.Forms.TextBox
    Private WithEvents Label52 As System.Windows.Forms.Label
    Private WithEvents txStatus_b2b As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Returns the first character whose Asc code is above 128, or "" when none is. Code 128 itself
    ''' passes because the test is strictly greater. For "abc" each pass resets sChar to "", so the
    ''' result is "".
    ''' </summary>
    Private Function FindSpecialChars(ByVal text As String) As String

        Dim iChar As Integer
        Dim iLoop As Integer
        Dim iLen As Integer
        Dim sChar As String
        Dim validString As Boolean

        iLen = Len(text)

        sChar = ""
        validString = True

        For iLoop = 1 To iLen

            sChar = Mid(text, iLoop, 1)

            iChar = Asc(sChar)

            ' On the first offending character the loop exits, leaving that character in sChar as
            ' the result.
            If iChar > 128 Then

                validString = False

                Exit For
            Else
                validString = True
                sChar = ""
            End If

        Next

        FindSpecialChars = sChar

    End Function

    ''' <summary>
    ''' Removes every character outside the ranges the pattern allows. For example, "a" &amp; Chr(1)
    ''' &amp; "b" becomes "ab".
    ''' </summary>
    Private Function CleanInvalidXmlChars(ByVal text As String)
        ' From xml spec valid chars: 
        ' #x9 | #xA | #xD | [#x20-#xD7FF] | [#xE000-#xFFFD] | [#x10000-#x10FFFF]     
        ' any Unicode character, excluding the surrogate blocks, FFFE, and FFFF 
        Dim re As String = "[^\x09\x0A\x0D\x20-\uD7FF\uE000-\uFFFD\uD800-\uDFFF]|[\uD800-\uDBFF](?![\uDC00-\uDFFF])|(?<![\uD800-\uDBFF])[\uDC00-\uDFFF]"
        Return Regex.Replace(text, re, "")
    End Function

    Private Sub HeadAllTab()
        ' Clear removes both the items and the columns, so calling this again rebuilds the header
        ' instead of adding columns twice.
        lsSAOMAN.Clear()
        With lsSAOMAN
            ' Columns of width 0 still exist and still count in subitem indexes. "Container
            ' Operator" is index 3 and "Status" is index 13, even though the first three columns
            ' cannot be seen.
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
            .CheckBoxes = True
        End With

    End Sub

    ''' <summary>
    ''' Returns True when Port is empty or when the port table has a row with that port_code. Single
    ''' quotes are doubled before the value goes into the SQL text.
    ''' </summary>
    Private Function ValidatePort(ByVal Port As String) As Boolean
        Try
            Dim ssql As String

            Dim CNT As Integer

            SqlConn = Conn.OpenConnection("")

            If Port = "" Then
                ValidatePort = True
            Else
                ssql = "Select * From port Where port_code = '" & Replace(Port, "'", "''") & "'"

                ' The result is treated as a row count, and any value above 0 means the code
                ' exists.
                CNT = Conn.SelectData(ssql, "cnt", SqlConn)
                If CNT > 0 Then
                    ValidatePort = True
                Else
                    ValidatePort = False
                End If
            End If

            Conn.CloseConnection(SqlConn)

        Catch ex As Exception
            ValidatePort = False
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Compares case-insensitively against a fixed list of five unit codes. For example, "kgm"
    ''' becomes "KGM" and returns True, while "LB" returns False.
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

        End Try

    End Function

    ''' <summary>
    ''' Same pattern as ValidatePort, checked against G_UNITC in RFPKG.
    ''' </summary>
    Private Function ValidatePack(ByVal pk As String) As Boolean
        Try
            Dim ssql As String

            Dim CNT As Integer

            SqlConn = Conn.OpenConnection("")

            If pk = "" Then
                ValidatePack = True
            Else
                ssql = "Select * From RFPKG Where G_UNITC = '" & Replace(pk, "'", "''") & "'"

                CNT = Conn.SelectData(ssql, "cnt", SqlConn)
                If CNT > 0 Then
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
    ''' Fills the header fields from mman_edi for refNo. When several rows match, each row
    ''' overwrites the controls, so the last row wins.
    ''' </summary>
    Private Sub SetDataToUI(ByVal refNo As String)

        Dim sql As String

        Try
            SqlConn = Conn.OpenConnection("")

            sql = "Select * From mman_edi where reference_no = '" & Replace(refNo, "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(sql, "mman_edi", SqlConn)
            dt = sSQLrec.Tables("mman_edi")
            For Each dr In dt.Rows


                Me.txRefNo.Text = refNo
                Me.txRCVNo.Text = dr("received_ctrn_no").ToString
                Me.txCallsign.Text = dr("callsign").ToString
                Dim pm As String = ""
                ' Only the value "22" maps to EXPORT. Any other value, including an empty one,
                ' shows IMPORT.
                If dr("processing_indicator").ToString = "22" Then
                    pm = "EXPORT"
                Else
                    pm = "IMPORT"
                End If
                Me.txProcess.Text = pm
                Me.txShipCode.Text = dr("shipagent_code").ToString
                Me.txShipId.Text = dr("shipagent_tax_id").ToString
                Me.txShipBranch.Text = dr("shipagent_branch").ToString

                Dim sSQL As String
                Dim dsShipAgent As DataSet = New DataSet
                Dim dtShipAgent As DataTable = New DataTable
                ' Looks up the ship agent by tax id first and falls back to shipagent_code only
                ' when the tax id finds no rows.
                sSQL = " Select * from shipagent where tax_id = '" + Replace(dr("shipagent_tax_id").ToString, "'", "''") + "'"
                SqlConn = Conn.OpenConnection("")
                dsShipAgent = Conn.SelectDataset(sSQL, "shipagent", SqlConn)
                dtShipAgent = dsShipAgent.Tables("shipagent")
                If dtShipAgent.Rows.Count <= 0 Then
                    sSQL = " Select * from shipagent where shipagent_code = '" + Replace(dr("shipagent_code").ToString, "'", "''") + "'"
                    SqlConn = Conn.OpenConnection("")
                    dsShipAgent = Conn.SelectDataset(sSQL, "shipagent", SqlConn)
                    dtShipAgent = dsShipAgent.Tables("shipagent")
                End If
                For Each dr1 In dtShipAgent.Rows
                    Me.txShipName.Text = dr1("shipagent_name").ToString
                    ' The branch from the shipagent table is used only when the record's own
                    ' branch is blank, so a stored branch always takes precedence.
                    If Trim(Me.txShipBranch.Text) = "" Then
                        Me.txShipBranch.Text = dr1("shipagent_branch").ToString
                    End If
                Next
                Conn.CloseConnection(SqlConn)

                Me.txUserId.Text = dr("edi_user_id").ToString
                Me.txVoy.Text = dr("voyage").ToString
                Me.txPOD.Text = dr("port_of_discharge").ToString
                ' The string converts implicitly to a date. An empty or unparsable arrival_date
                ' throws here. The catch below then ends the load with the error shown, and the
                ' company tax number, branch, berth and company name keep whatever they showed
                ' before.
                Me.dtpArrival.Value = dr("arrival_date").ToString
                Me.txComTaxNo.Text = dr("company_tax_no").ToString
                Me.txComBranch.Text = dr("company_branch").ToString
                Me.txBerthNo.Text = dr("Berth_no").ToString

                Dim dsComp As DataSet = New DataSet
                Dim dtComp As DataTable = New DataTable

                SqlConn = Conn.OpenConnection("")

                ' The company name comes from the shipagent table, matched on the record's
                ' company_tax_no. When nothing matches, txComName keeps its previous text.
                sSQL = " Select * from shipagent where tax_id = '" + Replace(dr("company_tax_no").ToString, "'", "''") + "'"
                dsComp = Conn.SelectDataset(sSQL, "shipagent_code", SqlConn)
                dtComp = dsComp.Tables("shipagent_code")
                For Each dr2 In dtComp.Rows
                    Me.txComName.Text = dr2("shipagent_name").ToString
                    If Trim(Me.txComBranch.Text) = "" Then
                        Me.txComBranch.Text = dr2("shipagent_branch").ToString
                    End If
                Next
                Conn.CloseConnection(SqlConn)

            Next
            ' Runs after the loop so the connection is also closed when no mman_edi row matched
            ' and the loop body never ran.
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ' Any failure, including a database error or a bad date, is shown to the user.
            ' Controls filled before the failure keep their new values.
            Conn.CloseConnection(SqlConn)
            MessageBox.Show(ex.Message)
        End Try

    End Sub

End Class
