' Checks customer-form input: one helper returns the first character coded above 128, one strips
' characters the pattern rejects, and one confirms a transport code exists in mode_of_transport
' over a connection it opens and closes.
Imports System.Text.RegularExpressions

Partial Public Class frmCusrep
    Inherits System.Windows.Forms.Form

    Private WithEvents txResponse As System.Windows.Forms.TextBox
    Private WithEvents Label43 As System.Windows.Forms.Label

    Private Function FindSpecialChars(ByVal text As String) As String
        Dim k As Integer
        Dim i As Integer
        Dim n As Integer
        Dim CH As String
        Dim ok As Boolean

        n = Len(text)
        CH = ""
        ok = True

        For i = 1 To n
            CH = Mid(text, i, 1)
            k = Asc(CH)

            ' Codes up to 128 pass and CH is cleared each pass, so a clean or empty string returns
            ' "", e.g. "abc" gives "".
            If k > 128 Then
                ok = False
                Exit For
            Else
                ok = True
                CH = ""
            End If

        Next i

        Return CH
    End Function

    Private Function CleanInvalidXmlChars(ByVal [text] As String)


        ' Removes unpaired high or low surrogates and any character outside tab, line feed,
        ' carriage return and the listed ranges.
        Dim _re As String = ("[\uD800-\uDBFF](?![\uDC00-\uDFFF])|(?<![\uD800-\uDBFF])[\uDC00-\uDFFF]|[^\x09\x0A\x0D\x20-\uD7FF\uE000-\uFFFD\uD800-\uDFFF]")
        Return Regex.Replace([text], _re, "")
    End Function

    Private Function ValidateModeoftran(ByVal CN As String) As Boolean
        Try
            Dim mrc As Integer
            Dim sqlstr As String
            modGParam.SqlConn = Conn.OpenConnection("")

            ' A blank code counts as valid without querying.
            If CN = "" Then
                ValidateModeoftran = True
            Else
                ' Single quotes are doubled to keep the code inside the SQL literal.
                sqlstr = "Select * From mode_of_transport Where trans_code = '" & Replace(Trim(CN), "'", "''") & "'"
                mrc = Conn.SelectData(sqlstr, "cnt", modGParam.SqlConn)
                If mrc > 0 Then
                    ValidateModeoftran = True
                Else
                    ValidateModeoftran = False
                End If
            End If

            Conn.CloseConnection(modGParam.SqlConn)
        Catch ex As Exception
            ' Any exception reports the code as invalid.
            ValidateModeoftran = False
            Conn.CloseConnection(modGParam.SqlConn)
        End Try
    End Function


End Class
