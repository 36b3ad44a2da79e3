' Partial form code that declares some of the form's controls and adds input checks used before
' saving. FindSpecialChars and CleanInvalidXmlChars are pure string checks. ValidatePort and
' ValidateShed look codes up in the database through Conn. ValidateWT matches a weight unit
' against a fixed list of codes. The three validators each open modGParam.SqlConn on entry and
' close it on both the normal and the exception path, so none of them leaves the shared connection
' open. Each treats an empty string as valid and returns False when an exception occurs.
Imports eManNCTS9Data
Imports System.Text.RegularExpressions
Partial Public Class frmCLIS
    Inherits System.Windows.Forms.Form

#Region " Winform Designer generated code "
    ''' <summary>
    ''' WithEvents lets these controls' events be handled with Handles clauses elsewhere in the
    ''' class.
    ''' </summary>
    Private WithEvents txSDSeq As System.Windows.Forms.TextBox
    Private WithEvents Label42 As System.Windows.Forms.Label
    Private WithEvents txStatus As System.Windows.Forms.TextBox
    Private WithEvents btHSave As System.Windows.Forms.Button
    Private WithEvents Label45 As System.Windows.Forms.Label
    Private WithEvents Label44 As System.Windows.Forms.Label
    Private WithEvents Label43 As System.Windows.Forms.Label
    Private WithEvents cbContSizeType As System.Windows.Forms.TextBox
    Private WithEvents Label46 As System.Windows.Forms.Label
    Private WithEvents txW As System.Windows.Forms.TextBox
    Private WithEvents txStatus_lcb As System.Windows.Forms.TextBox
    Private WithEvents txStatus_md As System.Windows.Forms.TextBox
    Private WithEvents txStatus_bkk As System.Windows.Forms.TextBox
    Private WithEvents txISOType As System.Windows.Forms.TextBox
    Private WithEvents txStatus_seq As System.Windows.Forms.TextBox
    Private WithEvents txCon_status As System.Windows.Forms.TextBox
    Private WithEvents txCnee As System.Windows.Forms.TextBox
    Private WithEvents Label51 As System.Windows.Forms.Label
    Private WithEvents txCommodity As System.Windows.Forms.TextBox
    Private WithEvents txContainerNo_old As System.Windows.Forms.TextBox
    Private WithEvents txSeq As System.Windows.Forms.TextBox
    Private WithEvents btReSeq As System.Windows.Forms.Button
    Private WithEvents txResponse As System.Windows.Forms.TextBox
    Private WithEvents Label52 As System.Windows.Forms.Label
    Private WithEvents btCopyRef As System.Windows.Forms.Button
    Private WithEvents txStatus_b2b As System.Windows.Forms.TextBox
#End Region

    'returns the first character above ASCII 128, or an empty string if there is none
    Private Function FindSpecialChars(ByVal text As String) As String
        Dim length As Integer = Len(text)
        Dim i As Integer
        ' c doubles as the result, so it must be cleared for each ordinary character. Otherwise
        ' the last character of the string would be returned even when nothing is found.
        Dim c As String = ""
        Dim asc_new As Integer
        Dim Status As Boolean = True
        ' Mid is 1-based, so the loop runs from 1 to Len. An empty string skips the loop and
        ' returns "".
        For i = 1 To length
            c = Mid(text, i, 1)
            asc_new = Asc(c)
            ' The test is strictly greater than 128, so a character whose Asc code is exactly 128
            ' is not reported.
            If asc_new > 128 Then
                Status = False
                Exit For
            Else
                Status = True
                c = ""
            End If
        Next
        Return c
    End Function

    'removes characters that are not valid in xml
    Private Function CleanInvalidXmlChars(ByVal text As String)
        ' From xml spec valid chars: 
        ' #x9 | #xA | #xD | [#x20-#xD7FF] | [#xE000-#xFFFD] | [#x10000-#x10FFFF]     
        ' any Unicode character, excluding the surrogate blocks, FFFE, and FFFF. 
        Dim re As String = "[^\x09\x0A\x0D\x20-\uD7FF\uE000-\uFFFD\uD800-\uDFFF]|[\uD800-\uDBFF](?![\uDC00-\uDFFF])|(?<![\uD800-\uDBFF])[\uDC00-\uDFFF]"

        Return Regex.Replace(text, re, "")
    End Function

    Private Function ValidatePort(ByVal Port As String) As Boolean
        Dim SQLCmd As String 'sqlcommand
        Dim cntr As Integer
        Try
            modGParam.SqlConn = Conn.OpenConnection("") 'to start the connection
            If Port = "" Then
                ValidatePort = True
            Else
                ' Single quotes are doubled before the code is embedded in the SQL, so O'X is sent
                ' as 'O''X'.
                SQLCmd = "Select * From port Where port_code = '" & Replace(Port, "'", "''") & "'"
                cntr = Conn.SelectData(SQLCmd, "cnt", modGParam.SqlConn)
                ' Any positive result from Conn.SelectData counts as the port existing. Zero or a
                ' negative result rejects it.
                If cntr > 0 Then
                    ValidatePort = True
                Else
                    ValidatePort = False
                End If
            End If
            Conn.CloseConnection(modGParam.SqlConn)
        Catch ex As Exception
            ValidatePort = False
            Conn.CloseConnection(modGParam.SqlConn)
        End Try
    End Function

    Private Function ValidateShed(ByVal Port As String) As Boolean
        Dim SQLCmd As String 'sqlcommand
        Dim cntr As Integer
        Try
            modGParam.SqlConn = Conn.OpenConnection("") 'to start the connection
            If Port = "" Then
                ValidateShed = True
            Else
                ' Despite the parameter name, this checks the code against lodgement_code in
                ' port_lodgement, not the port table.
                SQLCmd = "Select * From port_lodgement Where lodgement_code = '" & Replace(Port, "'", "''") & "'"
                cntr = Conn.SelectData(SQLCmd, "cnt", modGParam.SqlConn)
                If cntr > 0 Then
                    ValidateShed = True
                Else
                    ValidateShed = False
                End If
            End If
            Conn.CloseConnection(modGParam.SqlConn)
        Catch ex As Exception
            ValidateShed = False
            Conn.CloseConnection(modGParam.SqlConn)
        End Try
    End Function

    Private Function ValidateWT(ByVal WT As String) As Boolean
        Try
            modGParam.SqlConn = Conn.OpenConnection("")
            If WT = "" Then
                ValidateWT = True
            Else
                ' The comparison uses the upper-cased input, so "kgm" is accepted as KGM. Any code
                ' outside these five is rejected.
                If UCase(WT) = "KGM" Or UCase(WT) = "TNE" Or UCase(WT) = "GRM" Or UCase(WT) = "CTM" Or UCase(WT) = "MTQ" Then
                    ValidateWT = True
                Else
                    ValidateWT = False
                End If
            End If
            Conn.CloseConnection(modGParam.SqlConn)
        Catch ex As Exception
            ValidateWT = False
            Conn.CloseConnection(modGParam.SqlConn)
        End Try
    End Function

End Class
