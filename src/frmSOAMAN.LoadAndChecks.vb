' Loads the header of one manifest record into the form, builds the columns of the manifest list
' view, and checks port, weight-unit and package-unit codes. The database methods share the
' form-level SqlConn field through Conn. SetDataToUI reads mman_edi by reference number and fills
' the agent and company names from shipagent. In the port and package checks and in SetDataToUI,
' typed values are placed into SQL text with single quotes doubled. Two text helpers find the
' first character above ASCII 128 and strip characters that XML does not allow.
Imports System.Math
Imports System.ComponentModel
Imports System.Text
Imports System.Data.SqlClient

Partial Public Class frmSOAMAN
    Inherits System.Windows.Forms.Form

    Private WithEvents txStatus_bkk As System.Windows.Forms.TextBox
    Private WithEvents txStatus_md As System.Windows.Forms.TextBox
    Private WithEvents txStatus_lcb As System.Windows.Forms.TextBox
    Private WithEvents Label20 As System.Windows.Forms.Label
    Private WithEvents txStatus As System.Windows.Forms.TextBox
    Private WithEvents txResponse As System.Windows.Forms.TextBox
    Private WithEvents Label52 As System.Windows.Forms.Label
    Private WithEvents txStatus_b2b As System.Windows.Forms.TextBox

#Region "Declare value"
#End Region

#Region "Function"
    ''' <summary>
    ''' Returns the first character whose Asc code is above 128, or an empty string if there is
    ''' none. For "AB" followed by a character with a code above 128, the loop exits on that
    ''' character and returns it. For a clean string, the last pass resets ch to "", so "" comes
    ''' back, as it also does for empty input.
    ''' </summary>
    Private Function FindSpecialChars(ByVal text As String) As String
        Dim textLength As Integer = Len(text)
        Dim ch As String = ""
        Dim asciiCode As Integer
        Dim validString As Boolean = True
        For index As Integer = 1 To textLength
            ch = Mid$(text, index, 1)
            asciiCode = Asc(ch)
            If asciiCode > 128 Then
                validString = False
                Exit For
            End If
            validString = True
            ch = ""
        Next

        Return ch
    End Function

    Private Function CleanInvalidXmlChars(ByVal text As String)
        ' From xml spec valid chars: 
        ' #x9 | #xA | #xD | [#x20-#xD7FF] | [#xE000-#xFFFD] | [#x10000-#x10FFFF]     
        ' any Unicode character, excluding the surrogate blocks, FFFE, and FFFF. 
        Dim re As String = "[^\x09\x0A\x0D\x20-\uD7FF\uE000-\uFFFD\uD800-\uDFFF]|[\uD800-\uDBFF](?![\uDC00-\uDFFF])|(?<![\uD800-\uDBFF])[\uDC00-\uDFFF]"
        ' Also removes unpaired surrogates. A high surrogate not followed by a low one is dropped,
        ' and so is a low surrogate with no high one before it. A valid pair is kept.
        Return System.Text.RegularExpressions.Regex.Replace(text, re, "")
    End Function

#End Region

#Region "Sub"

    ''' <summary>
    ''' Clear removes both the items and the columns, so calling this again rebuilds the 14 columns
    ''' from scratch. Columns added with width 0 (the first, Reference, seq, Tax No and Agent Code)
    ''' hold data but are not visible.
    ''' </summary>
    Private Sub HeadAllTab()

        lsSAOMAN.Clear()
        With lsSAOMAN
            .Columns.Add("", 0, HorizontalAlignment.Center) : .Columns.Add("Reference", 0, HorizontalAlignment.Center) : .Columns.Add("seq", 0, HorizontalAlignment.Center) : .Columns.Add("Container Operator", 250, HorizontalAlignment.Center) : .Columns.Add("Tax No", 0, HorizontalAlignment.Center) : .Columns.Add("Branch", 70, HorizontalAlignment.Center)
            .Columns.Add("No of HBL", 150, HorizontalAlignment.Center) : .Columns.Add("No of Container", 150, HorizontalAlignment.Center)
            .Columns.Add("Gross Weight", 150, HorizontalAlignment.Center) : .Columns.Add("Gross Unit", 100, HorizontalAlignment.Center) : .Columns.Add("No of Package", 150, HorizontalAlignment.Center) : .Columns.Add("Package Unit", 100, HorizontalAlignment.Center) : .Columns.Add("Agent Code", 0, HorizontalAlignment.Center) : .Columns.Add("Status", 100, HorizontalAlignment.Center) : .View = View.Details : .GridLines = True : .CheckBoxes = True
        End With
    End Sub

    Private Function ValidatePort(ByVal Port As String) As Boolean
        Dim ssql As String
        Dim CNT As Integer
        Try
            SqlConn = Conn.OpenConnection("")
            ' An empty port counts as valid without running a query.
            If Port = "" Then
                ValidatePort = True
            Else
                ssql = "Select * From port Where port_code = '" & Replace(Port, "'", "''") & "'"
                ' Any result above zero counts as a known port_code.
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

    Private Function ValidateWT(ByVal WT As String) As Boolean
        Try
            SqlConn = Conn.OpenConnection("")
            If WT = "" Then
                ValidateWT = True
            Else
                ' UCase makes the match case-insensitive, so "kgm" and "KGM" both pass. Only these
                ' five codes are accepted; no table is read.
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

    Private Function ValidatePack(ByVal pk As String) As Boolean
        Dim ssql As String
        Dim CNT As Integer
        Try
            SqlConn = Conn.OpenConnection("")
            ' An empty package unit is treated as valid, the same way as in ValidatePort.
            If pk = "" Then
                ValidatePack = True
            Else
                ' The package unit must exist as a G_UNITC value in RFPKG.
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
    ''' Fills the header fields for one reference number. If several rows match, each overwrites the
    ''' fields, so the last row wins. Any exception closes the connection, shows its message and
    ''' leaves whatever fields were already set.
    ''' </summary>
    Private Sub SetDataToUI(ByVal refNo As String)
        Try
            SqlConn = Conn.OpenConnection("")
            Dim sSql As String = "Select * From mman_edi where reference_no = '" & Replace(refNo, "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(sSql, "mman_edi", SqlConn)
            dt = sSQLrec.Tables("mman_edi")
            For Each dr In dt.Rows
                txRefNo.Text = refNo
                txRCVNo.Text = dr("received_ctrn_no").ToString
                txCallsign.Text = dr("callsign").ToString
                txProcess.Text = dr("processing_indicator").ToString
                txShipCode.Text = dr("shipagent_code").ToString
                txShipId.Text = dr("shipagent_tax_id").ToString 'ไม่เคยใส่
                txShipBranch.Text = dr("shipagent_branch").ToString 'ไม่เคยใส่
                'find shipagent_tax_id to find agent code
                Dim ghMaster As New DataSet
                Dim dtMaster As New DataTable
                ' Looks up the ship agent by the stored tax id first, because tax id and branch
                ' may be blank in the record.
                Dim sqlMaster As String = " Select * from shipagent where tax_id = '" & Replace(dr("shipagent_tax_id").ToString, "'", "''") & "'"
                SqlConn = Conn.OpenConnection("")
                ghMaster = Conn.SelectDataset(sqlMaster, "shipagent", SqlConn)
                dtMaster = ghMaster.Tables("shipagent")
                ' If no agent matches the tax id, the lookup falls back to the agent code.
                If dtMaster.Rows.Count <= 0 Then
                    sqlMaster = " Select * from shipagent where shipagent_code = '" & Replace(dr("shipagent_code").ToString, "'", "''") & "'"
                    SqlConn = Conn.OpenConnection("")
                    ghMaster = Conn.SelectDataset(sqlMaster, "shipagent", SqlConn)
                    dtMaster = ghMaster.Tables("shipagent")
                End If
                ' If several agents match, the last name wins. The branch is only taken when the
                ' record's branch is blank, so the first non-blank agent branch sticks.
                For Each sr As Object In dtMaster.Rows
                    txShipName.Text = sr("shipagent_name").ToString
                    If Trim(txShipBranch.Text) = "" Then txShipBranch.Text = sr("shipagent_branch").ToString
                Next
                Conn.CloseConnection(SqlConn)
                txUserId.Text = dr("edi_user_id").ToString
                txVoy.Text = dr("voyage").ToString
                txPOD.Text = dr("port_of_discharge").ToString
                ' The stored value goes in as a string. If it does not convert to a date, the
                ' catch is reached, shows the error, and the fields after this line stay unfilled.
                dtpArrival.Value = dr("arrival_date").ToString()
                txComTaxNo.Text = dr("company_tax_no").ToString ' นำมาใส่เพื่อ gen consolidator name
                txComBranch.Text = dr("company_branch").ToString 'ไม่เคยใส่
                txBerthNo.Text = dr("Berth_no").ToString
                ' Consolidator name=
                Dim ghMaster1 As New DataSet
                Dim dtMaster1 As New DataTable
                SqlConn = Conn.OpenConnection("")
                ' The company tax number is looked up in the same shipagent table to get the
                ' consolidator name. The dataset table is named shipagent_code here, so the Tables
                ' lookup must use that name.
                sqlMaster = " Select * from shipagent where tax_id = '" & Replace(dr("company_tax_no").ToString, "'", "''") & "'"
                ghMaster1 = Conn.SelectDataset(sqlMaster, "shipagent_code", SqlConn)
                dtMaster1 = ghMaster1.Tables("shipagent_code")
                For Each sr As Object In dtMaster1.Rows
                    txComName.Text = sr("shipagent_name").ToString
                    ' The branch is filled only when company_branch was empty in the record.
                    If Trim(txComBranch.Text) = "" Then txComBranch.Text = sr("shipagent_branch").ToString
                Next
                Conn.CloseConnection(SqlConn)
            Next
            ' Closes the connection opened last. The inner lookups have already closed their own
            ' connections.
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MessageBox.Show(ex.Message)
        End Try

    End Sub

#End Region

End Class
