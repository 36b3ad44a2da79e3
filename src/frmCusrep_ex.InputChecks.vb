' Input checks for the form: finding the first character above code 128, stripping characters XML
' cannot hold, and checking a transport code against the mode_of_transport table.
Option Explicit On
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Exception
Imports EDI
Imports Microsoft.Office.Interop
Imports TarCode.WinForms
Imports System.Text
Partial Public Class frmCusrep_ex
    Inherits System.Windows.Forms.Form

    Private WithEvents txResponse As System.Windows.Forms.TextBox
    Private WithEvents Label43 As System.Windows.Forms.Label

    Private Function FindSpecialChars(ByVal text As String) As String
        Dim tmp As String
        Dim asc2 As Integer
        Dim tt As Boolean
        Dim cnt As Integer = Len(text)
        Dim i As Integer
        tmp = "" : tt = True
        ' Stops at the first character above 128 and returns it; tmp is cleared for each lower
        ' character, so otherwise the result is empty.
        For i = 1 To cnt
            tmp = Mid(text, i, 1)
            asc2 = Asc(tmp)
            If asc2 > 128 Then
                tt = False
                Exit For
            Else
                tt = True
                tmp = ""
            End If
        Next

        Return tmp
    End Function
    Private Function CleanInvalidXmlChars(ByVal text As String)
        ' From xml spec valid chars:
        ' #x9 | #xA | #xD | [#x20-#xD7FF] | [#xE000-#xFFFD] | [#x10000-#x10FFFF]     
        ' any Unicode character, excluding the surrogate blocks, FFFE, and FFFF.
        Dim re As String = "[^\x09\x0A\x0D\x20-\uD7FF\uE000-\uFFFD\uD800-\uDFFF]|[\uD800-\uDBFF](?![\uDC00-\uDFFF])|(?<![\uD800-\uDBFF])[\uDC00-\uDFFF]"
        Return System.Text.RegularExpressions.Regex.Replace(text, re, "")
    End Function

    Private Function ValidateModeoftran(ByVal CN As String) As Boolean
        Try
            Dim a As String
            Dim cou As Integer
            SqlConn = Conn.OpenConnection("")

            ' An empty code passes without a query.
            If CN = "" Then
                ValidateModeoftran = True
            Else
                ' Single quotes are doubled so the trimmed code stays inside the SQL literal.
                a = "Select * From mode_of_transport Where trans_code = '" & Replace(Trim(CN), "'", "''") & "'"
                cou = Conn.SelectData(a, "cnt", SqlConn)
                If cou > 0 Then  'Code Dupplicate.
                    ValidateModeoftran = True
                Else
                    ValidateModeoftran = False
                End If
            End If
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ValidateModeoftran = False
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

End Class
