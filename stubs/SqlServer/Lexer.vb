' SQL Server stand-in, written for the ZenneLin project: the tokenizer for the T-SQL text the
' program sends (identifiers plain, [bracketed] or "quoted", 'strings' and N'strings', numbers,
' @parameters, operators; -- and /* */ comments are skipped).
Option Strict On
Option Infer On

Imports System.Text

''' <summary>
''' Turns T-SQL text into a flat Token list, ending in one EOF token, that Parser walks by index.
''' Double-quoted text is always read as an identifier, which SQL Server does only with
''' QUOTED_IDENTIFIER ON.
''' </summary>
Public Enum TokKind
    Ident
    Num
    Str
    Param
    Op
    EOF
End Enum

Public Class Token
    Public Kind As TokKind
    Public Text As String
    Public Quoted As Boolean
    Public Unicode As Boolean
    Public Pos As Integer

    Public Function IsKw(k As String) As Boolean
        Return Kind = TokKind.Ident AndAlso Not Quoted AndAlso String.Equals(Text, k, StringComparison.OrdinalIgnoreCase)
    End Function

    Public Function IsOp(o As String) As Boolean
        Return Kind = TokKind.Op AndAlso Text = o
    End Function

    Public Overrides Function ToString() As String
        Select Case Kind
            Case TokKind.Str : Return Text
            Case TokKind.EOF : Return ""
            Case Else : Return Text
        End Select
    End Function
End Class

Public Class Lexer
    Public Shared Function Tokenize(sql As String) As List(Of Token)
        Dim toks As New List(Of Token)
        Dim i As Integer = 0
        Dim n As Integer = sql.Length
        While i < n
            Dim c As Char = sql(i)
            If Char.IsWhiteSpace(c) OrElse c = ChrW(0) Then
                i += 1
                Continue While
            End If
            If c = "-"c AndAlso i + 1 < n AndAlso sql(i + 1) = "-"c Then
                While i < n AndAlso sql(i) <> vbLf(0) AndAlso sql(i) <> vbCr(0)
                    i += 1
                End While
                Continue While
            End If
            If c = "/"c AndAlso i + 1 < n AndAlso sql(i + 1) = "*"c Then
                Dim depth As Integer = 1
                i += 2
                While i < n AndAlso depth > 0
                    If sql(i) = "/"c AndAlso i + 1 < n AndAlso sql(i + 1) = "*"c Then
                        depth += 1 : i += 2
                    ElseIf sql(i) = "*"c AndAlso i + 1 < n AndAlso sql(i + 1) = "/"c Then
                        depth -= 1 : i += 2
                    Else
                        i += 1
                    End If
                End While
                Continue While
            End If
            Dim t As New Token With {.Pos = i}
            If (c = "N"c OrElse c = "n"c) AndAlso i + 1 < n AndAlso sql(i + 1) = "'"c Then
                t.Unicode = True
                i += 1
                c = "'"c
            End If
            If c = "'"c Then
                Dim sb As New StringBuilder
                i += 1
                Dim closed As Boolean = False
                While i < n
                    If sql(i) = "'"c Then
                        If i + 1 < n AndAlso sql(i + 1) = "'"c Then
                            sb.Append("'"c) : i += 2
                        Else
                            i += 1 : closed = True
                            Exit While
                        End If
                    Else
                        sb.Append(sql(i)) : i += 1
                    End If
                End While
                If Not closed Then Throw New TsqlError(105, 15, 1, "Unclosed quotation mark after the character string '" & sb.ToString() & "'.")
                t.Kind = TokKind.Str
                t.Text = sb.ToString()
                toks.Add(t)
                Continue While
            End If
            If c = "["c Then
                Dim sb As New StringBuilder
                i += 1
                Dim closed As Boolean = False
                While i < n
                    If sql(i) = "]"c Then
                        If i + 1 < n AndAlso sql(i + 1) = "]"c Then
                            sb.Append("]"c) : i += 2
                        Else
                            i += 1 : closed = True
                            Exit While
                        End If
                    Else
                        sb.Append(sql(i)) : i += 1
                    End If
                End While
                If Not closed Then Throw New TsqlError(105, 15, 1, "Unclosed quotation mark after the character string '" & sb.ToString() & "'.")
                t.Kind = TokKind.Ident
                t.Quoted = True
                t.Text = sb.ToString()
                toks.Add(t)
                Continue While
            End If
            If c = """"c Then
                Dim sb As New StringBuilder
                i += 1
                While i < n
                    If sql(i) = """"c Then
                        If i + 1 < n AndAlso sql(i + 1) = """"c Then
                            sb.Append(""""c) : i += 2
                        Else
                            i += 1
                            Exit While
                        End If
                    Else
                        sb.Append(sql(i)) : i += 1
                    End If
                End While
                ' An unclosed double-quoted identifier runs to the end of the text without error,
                ' unlike the bracket and string cases above. SQL Server reports an unclosed
                ' quotation mark for it.
                t.Kind = TokKind.Ident
                t.Quoted = True
                t.Text = sb.ToString()
                toks.Add(t)
                Continue While
            End If
            If Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(sql(i + 1))) Then
                Dim st As Integer = i
                If c = "0"c AndAlso i + 1 < n AndAlso (sql(i + 1) = "x"c OrElse sql(i + 1) = "X"c) Then
                    i += 2
                    While i < n AndAlso Uri.IsHexDigit(sql(i))
                        i += 1
                    End While
                    t.Kind = TokKind.Num
                    t.Text = sql.Substring(st, i - st)
                    toks.Add(t)
                    Continue While
                End If
                While i < n AndAlso Char.IsDigit(sql(i))
                    i += 1
                End While
                If i < n AndAlso sql(i) = "."c Then
                    i += 1
                    While i < n AndAlso Char.IsDigit(sql(i))
                        i += 1
                    End While
                End If
                If i < n AndAlso (sql(i) = "e"c OrElse sql(i) = "E"c) Then
                    Dim j As Integer = i + 1
                    If j < n AndAlso (sql(j) = "+"c OrElse sql(j) = "-"c) Then j += 1
                    If j < n AndAlso Char.IsDigit(sql(j)) Then
                        i = j
                        While i < n AndAlso Char.IsDigit(sql(i))
                            i += 1
                        End While
                    End If
                End If
                t.Kind = TokKind.Num
                t.Text = sql.Substring(st, i - st)
                toks.Add(t)
                Continue While
            End If
            If c = "@"c Then
                Dim st As Integer = i
                i += 1
                While i < n AndAlso (IsIdentChar(sql(i)) OrElse sql(i) = "@"c)
                    i += 1
                End While
                t.Kind = TokKind.Param
                t.Text = sql.Substring(st, i - st)
                toks.Add(t)
                Continue While
            End If
            If IsIdentStart(c) Then
                Dim st As Integer = i
                While i < n AndAlso IsIdentChar(sql(i))
                    i += 1
                End While
                t.Kind = TokKind.Ident
                t.Text = sql.Substring(st, i - st)
                toks.Add(t)
                Continue While
            End If
            ' operators
            Dim two As String = If(i + 1 < n, sql.Substring(i, 2), "")
            Select Case two
                Case "<>", "!=", "<=", ">=", "!<", "!>", "||"
                    t.Kind = TokKind.Op
                    t.Text = two
                    i += 2
                    toks.Add(t)
                    Continue While
            End Select
            If "(),.;*+-/%=<>&|^~:".IndexOf(c) >= 0 Then
                t.Kind = TokKind.Op
                t.Text = c.ToString()
                i += 1
                toks.Add(t)
                Continue While
            End If
            ' A $ that starts a money constant such as $12.50 ends here as a syntax error, while
            ' SQL Server accepts it as a money value.
            Throw New TsqlError(102, 15, 1, "Incorrect syntax near '" & c & "'.")
        End While
        toks.Add(New Token With {.Kind = TokKind.EOF, .Text = "", .Pos = n})
        Return toks
    End Function

    Private Shared Function IsIdentStart(c As Char) As Boolean
        Return Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c
    End Function

    Private Shared Function IsIdentChar(c As Char) As Boolean
        Return Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "#"c OrElse c = "$"c
    End Function
End Class
