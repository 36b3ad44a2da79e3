' Declares a group of the form's text box, label and button controls and supplies text checks used
' elsewhere in the form. Two helpers work on strings alone: one reports the first character whose
' Asc code exceeds 128, and the other strips characters that XML 1.0 forbids. Two lookups check a
' code against the port and port_lodgement tables. Each lookup opens the shared SqlConn, runs a
' query through Conn, and closes the connection whether it succeeds or fails, so callers need no
' open connection beforehand.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Text

Imports TarCode.WinForms

Imports Microsoft.Office.Interop
Imports System.Xml.Serialization
Imports System.Text.RegularExpressions


Partial Public Class frmCLIS_ex
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Declared WithEvents so that event handlers elsewhere in the class can attach to these
    ''' controls through Handles clauses.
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

    ''' <summary>
    ''' Returns the first character whose Asc code is above 128, or an empty string when there is
    ''' none or the text is empty. A character with code exactly 128 passes, while text holding a
    ''' character with code 200 returns that character.
    ''' </summary>
    Private Function FindSpecialChars(ByVal text As String) As String
        Dim aAsciiCode As Integer
        Dim i As Integer, nLength As Integer
        Dim bValid As Boolean
        Dim aChar As String

        nLength = Len(text)
        aChar = ""
        bValid = True
        For i = 1 To nLength
            aChar = Mid(text, i, 1)
            aAsciiCode = Asc(aChar)
            If (aAsciiCode > 128) Then
                bValid = False
                Exit For
            End If
            bValid = True
            ' Clearing the character on each pass means a loop that ends without Exit For leaves
            ' an empty result.
            aChar = ""
        Next
        Return aChar
    End Function

    ''' <summary>
    ''' Removes control characters other than tab, line feed and carriage return, the values FFFE
    ''' and FFFF, and any surrogate that is not part of a high-low pair, while valid pairs survive;
    ''' for example "A" &amp; Chr(1) &amp; "B" becomes "AB".
    ''' </summary>
    Private Function CleanInvalidXmlChars(ByVal text As String)
        Dim re As String = "[^\x09\x0A\x0D\x20-\uD7FF\uE000-\uFFFD\uD800-\uDFFF]|[\uD800-\uDBFF](?![\uDC00-\uDFFF])|(?<![\uD800-\uDBFF])[\uDC00-\uDFFF]"
        Return System.Text.RegularExpressions.Regex.Replace(text, re, "")
    End Function

    Private Function ValidatePort(ByVal Port As String) As Boolean
        Dim nc As Integer
        Dim sqlstr As String

        Try
            SqlConn = Conn.OpenConnection("")

            ' An empty code counts as valid without querying, though the connection is still
            ' opened and closed.
            If Port = "" Then
                ValidatePort = True
            Else
                ' Single quotes are doubled, so a code such as O'X becomes 'O''X' inside the
                ' literal.
                sqlstr = "Select * From port Where port_code = '" & Port.Replace("'", "''") & "'"
                nc = Conn.SelectData(sqlstr, "cnt", SqlConn)
                ' The code is accepted only when SelectData returns a value above zero.
                If nc > 0 Then
                    ValidatePort = True
                Else
                    ValidatePort = False
                End If
            End If
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ' Any exception, including one raised while opening the connection, reports the port
            ' as invalid.
            ValidatePort = False
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Follows the same flow as ValidatePort, but matches the value against lodgement_code in
    ''' port_lodgement.
    ''' </summary>
    Private Function ValidateShed(ByVal Port As String) As Boolean
        Dim nc As Integer
        Dim sqlstr As String

        Try
            SqlConn = Conn.OpenConnection("")

            If Port = "" Then
                ValidateShed = True
            Else
                sqlstr = "Select * From port_lodgement Where lodgement_code = '" & Port.Replace("'", "''") & "'"
                nc = Conn.SelectData(sqlstr, "cnt", SqlConn)
                If nc > 0 Then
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

End Class
