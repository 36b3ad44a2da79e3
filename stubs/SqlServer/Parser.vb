' SQL Server stand-in, written for the ZenneLin project: a recursive-descent parser for the T-SQL
' subset the program sends (SELECT with TOP/DISTINCT/comma joins/sub-selects, INSERT, UPDATE, DELETE,
' CREATE/ALTER/DROP TABLE, CREATE/ALTER/DROP INDEX, SET options, TRUNCATE).
Option Strict On
Option Infer On

Imports System.Globalization

''' <summary>
''' Recursive-descent parser that turns one batch into a list of Stmt trees, reading tokens by the
''' index p; Nxt never moves past the final EOF token. Every syntax error is a TsqlError marked to
''' abort the whole batch. Several T-SQL forms that SQL Server accepts are not read and end in error
''' 102 or 156 here.
''' </summary>
Public Class Parser
    Private ReadOnly toks As List(Of Token)
    Private p As Integer

    Private Shared ReadOnly Reserved As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "SELECT", "FROM", "WHERE", "GROUP", "BY", "HAVING", "ORDER", "UNION", "ALL", "INSERT", "UPDATE", "DELETE",
        "SET", "INTO", "VALUES", "CREATE", "ALTER", "DROP", "TABLE", "AND", "OR", "NOT", "IN", "IS", "NULL", "LIKE",
        "BETWEEN", "EXISTS", "CASE", "WHEN", "THEN", "ELSE", "END", "AS", "ON", "JOIN", "INNER", "LEFT", "RIGHT",
        "FULL", "OUTER", "CROSS", "DISTINCT", "TOP", "ASC", "DESC", "PRIMARY", "KEY", "CONSTRAINT", "DEFAULT",
        "WITH", "TRUNCATE", "USE", "EXEC", "EXECUTE", "IF", "BEGIN", "COMMIT", "ROLLBACK", "TRAN", "TRANSACTION",
        "DECLARE", "PRINT", "RETURN", "WHILE", "INDEX", "COLLATE", "ADD", "CHECK", "FOREIGN", "REFERENCES",
        "UNIQUE", "CLUSTERED", "NONCLUSTERED", "IDENTITY", "PERCENT", "ESCAPE", "FOR", "OPTION", "EXCEPT",
        "INTERSECT", "GO", "COLUMN", "PROCEDURE", "VIEW", "FUNCTION", "TRIGGER", "CURRENT_TIMESTAMP"}

    Public Sub New(sql As String)
        toks = Lexer.Tokenize(sql)
    End Sub

    Public Shared Function ParseBatch(sql As String) As List(Of Stmt)
        Dim ps As New Parser(sql)
        Return ps.ParseAll()
    End Function

    ' ---------------------------------------------------------------- token helpers
    Private ReadOnly Property Cur As Token
        Get
            Return toks(p)
        End Get
    End Property

    Private Function Peek(Optional k As Integer = 1) As Token
        Return toks(Math.Min(p + k, toks.Count - 1))
    End Function

    Private Function Nxt() As Token
        Dim t = toks(p)
        If p < toks.Count - 1 Then p += 1
        Return t
    End Function

    Private Function Fail(Optional t As Token = Nothing) As TsqlError
        If t Is Nothing Then t = Cur
        Dim e As TsqlError
        If t.Kind = TokKind.EOF Then
            Dim prev = If(p > 0, toks(p - 1), t)
            e = New TsqlError(102, 15, 1, "Incorrect syntax near '" & prev.ToString() & "'.")
        ElseIf t.Kind = TokKind.Ident AndAlso Not t.Quoted AndAlso Reserved.Contains(t.Text) Then
            e = New TsqlError(156, 15, 1, "Incorrect syntax near the keyword '" & t.Text.ToUpperInvariant() & "'.")
        Else
            e = New TsqlError(102, 15, 1, "Incorrect syntax near '" & t.ToString() & "'.")
        End If
        e.AbortsBatch = True
        Return e
    End Function

    Private Function AcceptKw(k As String) As Boolean
        If Cur.IsKw(k) Then
            Nxt()
            Return True
        End If
        Return False
    End Function

    Private Sub ExpectKw(k As String)
        If Not AcceptKw(k) Then Throw Fail()
    End Sub

    Private Function AcceptOp(o As String) As Boolean
        If Cur.IsOp(o) Then
            Nxt()
            Return True
        End If
        Return False
    End Function

    Private Sub ExpectOp(o As String)
        If Not AcceptOp(o) Then Throw Fail()
    End Sub

    Private Function IsIdentTok(t As Token) As Boolean
        Return t.Kind = TokKind.Ident AndAlso (t.Quoted OrElse Not Reserved.Contains(t.Text))
    End Function

    Private Function ExpectIdent() As String
        If Cur.Kind = TokKind.Ident Then
            If Cur.Quoted OrElse Not Reserved.Contains(Cur.Text) Then Return Nxt().Text
        End If
        Throw Fail()
    End Function

    ' a.b.c with empty parts allowed (db..t)
    Private Function ParseNameParts() As List(Of String)
        Dim parts As New List(Of String)
        parts.Add(ExpectIdent())
        While Cur.IsOp(".")
            Nxt()
            If Cur.IsOp(".") Then
                parts.Add("")
                Continue While
            End If
            parts.Add(ExpectIdent())
        End While
        Return parts
    End Function

    ' ---------------------------------------------------------------- statements
    Private Function ParseAll() As List(Of Stmt)
        Dim list As New List(Of Stmt)
        While True
            While AcceptOp(";")
            End While
            If Cur.Kind = TokKind.EOF Then Exit While
            Dim st = Cur.Pos
            Dim s = ParseStatement()
            s.StartPos = st
            list.Add(s)
        End While
        Return list
    End Function

    Private Function ParseStatement() As Stmt
        Dim t = Cur
        If t.IsOp("(") Then Return ParseSelectUnion()
        If t.Kind <> TokKind.Ident OrElse t.Quoted Then Throw Fail()
        ' DECLARE, EXEC, IF, WHILE, PRINT, MERGE and a WITH common table expression reach Case
        ' Else and raise a syntax error, though SQL Server runs them.
        Select Case t.Text.ToUpperInvariant()
            Case "SELECT" : Return ParseSelectUnion()
            Case "INSERT" : Return ParseInsert()
            Case "UPDATE" : Return ParseUpdate()
            Case "DELETE" : Return ParseDelete()
            Case "CREATE" : Return ParseCreate()
            Case "ALTER" : Return ParseAlter()
            Case "DROP" : Return ParseDrop()
            Case "SET" : Return ParseSet()
            Case "TRUNCATE"
                Nxt()
                ExpectKw("TABLE")
                Return New TruncateStmt With {.Table = ParseNameParts()}
            Case "USE"
                Nxt()
                ExpectIdent()
                Return New NoopStmt With {.What = "USE"}
            Case "BEGIN", "COMMIT", "ROLLBACK"
                Nxt()
                If Not (AcceptKw("TRAN") OrElse AcceptKw("TRANSACTION") OrElse AcceptKw("WORK")) Then
                    ' A bare BEGIN, which SQL Server reads as the start of a BEGIN ... END block,
                    ' is a syntax error here. A bare COMMIT or ROLLBACK is accepted.
                    If t.IsKw("BEGIN") Then Throw Fail()
                End If
                If IsIdentTok(Cur) AndAlso Not StartsStatement(Cur) Then Nxt()
                Return New NoopStmt With {.What = t.Text.ToUpperInvariant()}
            Case Else
                Throw Fail()
        End Select
    End Function

    Private Function StartsStatement(t As Token) As Boolean
        If t.Kind <> TokKind.Ident OrElse t.Quoted Then Return False
        Select Case t.Text.ToUpperInvariant()
            Case "SELECT", "INSERT", "UPDATE", "DELETE", "CREATE", "ALTER", "DROP", "SET", "TRUNCATE", "USE",
                 "BEGIN", "COMMIT", "ROLLBACK", "DECLARE", "EXEC", "EXECUTE", "IF", "PRINT", "WITH", "GO"
                Return True
        End Select
        Return False
    End Function

    ' ---------------------------------------------------------------- SELECT
    Private Function ParseSelectUnion() As SelectStmt
        Dim first = ParseSelectCore()
        Dim last = first
        ' Only UNION is chained. EXCEPT and INTERSECT are left unread and then fail as the start
        ' of a new statement. An OFFSET ... FETCH clause after ORDER BY fails the same way.
        While Cur.IsKw("UNION")
            Nxt()
            Dim all = AcceptKw("ALL")
            Dim nx = ParseSelectCore()
            last.UnionNext = nx
            last.UnionAll = all
            last = nx
        End While
        If Cur.IsKw("ORDER") Then
            Nxt()
            ExpectKw("BY")
            first.OrderBy = ParseOrderList()
        End If
        If Cur.IsKw("OPTION") Then
            Nxt()
            SkipParens()
        End If
        Return first
    End Function

    Private Function ParseSelectCore() As SelectStmt
        If Cur.IsOp("(") Then
            Nxt()
            Dim inner = ParseSelectUnion()
            ExpectOp(")")
            Return inner
        End If
        ExpectKw("SELECT")
        Dim s As New SelectStmt
        If AcceptKw("DISTINCT") Then
            s.Distinct = True
        Else
            AcceptKw("ALL")
        End If
        If AcceptKw("TOP") Then
            If AcceptOp("(") Then
                s.Top = ParseExpr()
                ExpectOp(")")
            Else
                If Cur.Kind <> TokKind.Num AndAlso Cur.Kind <> TokKind.Param Then Throw Fail()
                s.Top = ParsePrimary()
            End If
            If AcceptKw("PERCENT") Then s.TopPercent = True
            ' WITH TIES is consumed but not recorded, so rows tied with the last row are not added
            ' as SQL Server adds them.
            If Cur.IsKw("WITH") AndAlso Peek().IsKw("TIES") Then
                Nxt() : Nxt()
            End If
        End If
        Do
            s.Items.Add(ParseSelectItem())
        Loop While AcceptOp(",")
        ' SELECT ... INTO, which SQL Server uses to create and fill a new table, is rejected.
        If Cur.IsKw("INTO") Then Throw Fail()
        If AcceptKw("FROM") Then s.From = ParseFromList()
        If AcceptKw("WHERE") Then s.Where = ParseExpr()
        If Cur.IsKw("GROUP") Then
            Nxt()
            ExpectKw("BY")
            Do
                s.GroupBy.Add(ParseExpr())
            Loop While AcceptOp(",")
        End If
        If AcceptKw("HAVING") Then s.Having = ParseExpr()
        Return s
    End Function

    Private Function ParseOrderList() As List(Of OrderItem)
        Dim list As New List(Of OrderItem)
        Do
            Dim oi As New OrderItem With {.E = ParseExpr()}
            If AcceptKw("DESC") Then
                oi.Desc = True
            Else
                AcceptKw("ASC")
            End If
            list.Add(oi)
        Loop While AcceptOp(",")
        Return list
    End Function

    Private Function ParseSelectItem() As SelectItem
        ' *
        If Cur.IsOp("*") Then
            Nxt()
            Return New SelectItem With {.E = New Expr With {.Kind = ExprKind.Star, .Parts = New List(Of String)}}
        End If
        ' q.* / a.b.*
        If IsIdentTok(Cur) Then
            Dim k = 1
            Dim ok = True
            While Peek(k).IsOp(".")
                If Peek(k + 1).IsOp("*") Then Exit While
                If Not (Peek(k + 1).Kind = TokKind.Ident) Then
                    ok = False
                    Exit While
                End If
                k += 2
            End While
            If ok AndAlso Peek(k).IsOp(".") AndAlso Peek(k + 1).IsOp("*") Then
                Dim parts As New List(Of String)
                parts.Add(Nxt().Text)
                While Cur.IsOp(".") AndAlso Not Peek().IsOp("*")
                    Nxt()
                    parts.Add(Nxt().Text)
                End While
                Nxt() : Nxt()
                Return New SelectItem With {.E = New Expr With {.Kind = ExprKind.Star, .Parts = parts}}
            End If
            ' alias = expr
            If Peek().IsOp("=") Then
                Dim al = Nxt().Text
                Nxt()
                Return New SelectItem With {.E = ParseExpr(), .AliasName = al}
            End If
        End If
        If Cur.Kind = TokKind.Str AndAlso Peek().IsOp("=") Then
            Dim al = Nxt().Text
            Nxt()
            Return New SelectItem With {.E = ParseExpr(), .AliasName = al}
        End If
        Dim it As New SelectItem With {.E = ParseExpr()}
        If AcceptKw("AS") Then
            If Cur.Kind = TokKind.Str Then
                it.AliasName = Nxt().Text
            Else
                it.AliasName = ExpectIdent()
            End If
        ElseIf IsIdentTok(Cur) AndAlso Not StartsStatement(Cur) Then
            it.AliasName = Nxt().Text
        ElseIf Cur.Kind = TokKind.Str Then
            it.AliasName = Nxt().Text
        End If
        Return it
    End Function

    Private Function ParseFromList() As List(Of TableRef)
        Dim list As New List(Of TableRef)
        list.Add(ParseTableItem())
        While True
            If AcceptOp(",") Then
                list.Add(ParseTableItem())
                Continue While
            End If
            Dim jt As String = Nothing
            If Cur.IsKw("JOIN") Then
                jt = "INNER"
            ElseIf Cur.IsKw("INNER") Then
                Nxt() : jt = "INNER"
            ElseIf Cur.IsKw("LEFT") OrElse Cur.IsKw("RIGHT") OrElse Cur.IsKw("FULL") Then
                jt = Nxt().Text.ToUpperInvariant()
                AcceptKw("OUTER")
            ElseIf Cur.IsKw("CROSS") Then
                Nxt() : jt = "CROSS"
            End If
            If jt Is Nothing Then Exit While
            ExpectKw("JOIN")
            Dim tr = ParseTableItem()
            tr.JoinType = jt
            If jt <> "CROSS" Then
                ExpectKw("ON")
                tr.OnExpr = ParseExpr()
            End If
            list.Add(tr)
        End While
        Return list
    End Function

    Private Function ParseTableItem() As TableRef
        Dim tr As New TableRef
        If Cur.IsOp("(") Then
            Nxt()
            tr.Query = ParseSelectUnion()
            ExpectOp(")")
        Else
            tr.Parts = ParseNameParts()
        End If
        If AcceptKw("AS") Then
            tr.AliasName = ExpectIdent()
        ElseIf IsIdentTok(Cur) AndAlso Not StartsStatement(Cur) Then
            tr.AliasName = Nxt().Text
        End If
        ' table hints: WITH (NOLOCK) or (NOLOCK)
        If Cur.IsKw("WITH") AndAlso Peek().IsOp("(") Then
            Nxt()
            SkipParens()
        ElseIf Cur.IsOp("(") AndAlso Peek().Kind = TokKind.Ident AndAlso Peek(2).IsOp(")") Then
            SkipParens()
        End If
        Return tr
    End Function

    Private Sub SkipParens()
        ExpectOp("(")
        Dim depth = 1
        While depth > 0
            If Cur.Kind = TokKind.EOF Then Throw Fail()
            If Cur.IsOp("(") Then depth += 1
            If Cur.IsOp(")") Then depth -= 1
            Nxt()
        End While
    End Sub

    ' ---------------------------------------------------------------- INSERT / UPDATE / DELETE
    Private Function ParseInsert() As InsertStmt
        ExpectKw("INSERT")
        AcceptKw("INTO")
        Dim s As New InsertStmt With {.Table = ParseNameParts()}
        If Cur.IsKw("WITH") AndAlso Peek().IsOp("(") Then
            Nxt()
            SkipParens()
        End If
        If Cur.IsOp("(") AndAlso Not Peek().IsKw("SELECT") Then
            Nxt()
            s.Columns = New List(Of String)
            Do
                Dim parts = ParseNameParts()
                s.Columns.Add(parts(parts.Count - 1))
            Loop While AcceptOp(",")
            ExpectOp(")")
        End If
        If AcceptKw("VALUES") Then
            Do
                ExpectOp("(")
                Dim row As New List(Of Expr)
                Do
                    If Cur.IsKw("DEFAULT") Then
                        Nxt()
                        row.Add(New Expr With {.Kind = ExprKind.Func, .Name = "__DEFAULT__"})
                    Else
                        row.Add(ParseExpr())
                    End If
                Loop While AcceptOp(",")
                ExpectOp(")")
                s.Rows.Add(row)
            Loop While AcceptOp(",")
        ElseIf Cur.IsKw("SELECT") OrElse Cur.IsOp("(") Then
            s.Query = ParseSelectUnion()
        ElseIf Cur.IsKw("DEFAULT") Then
            Nxt()
            ExpectKw("VALUES")
            s.DefaultValues = True
        Else
            ' INSERT ... EXEC, which SQL Server accepts as a row source, falls to this error.
            Throw Fail()
        End If
        Return s
    End Function

    Private Function ParseUpdate() As UpdateStmt
        ExpectKw("UPDATE")
        ' UPDATE TOP (n), and DELETE TOP (n) below, are syntax errors here, though SQL Server
        ' accepts both.
        If Cur.IsKw("TOP") Then Throw Fail()
        Dim s As New UpdateStmt With {.Target = ParseNameParts()}
        If Cur.IsKw("WITH") AndAlso Peek().IsOp("(") Then
            Nxt()
            SkipParens()
        End If
        ExpectKw("SET")
        Do
            Dim col As List(Of String)
            ' SET @variable = expr and SET @variable = column = expr, both valid in a SQL Server
            ' UPDATE, are rejected.
            If Cur.Kind = TokKind.Param Then Throw Fail()
            col = ParseNameParts()
            If Not AcceptOp("=") Then Throw Fail()
            s.Sets.Add(New KeyValuePair(Of List(Of String), Expr)(col, ParseExpr()))
        Loop While AcceptOp(",")
        If AcceptKw("FROM") Then s.From = ParseFromList()
        If AcceptKw("WHERE") Then s.Where = ParseExpr()
        If Cur.IsKw("OPTION") Then
            Nxt()
            SkipParens()
        End If
        Return s
    End Function

    Private Function ParseDelete() As DeleteStmt
        ExpectKw("DELETE")
        If Cur.IsKw("TOP") Then Throw Fail()
        AcceptKw("FROM")
        Dim s As New DeleteStmt With {.Target = ParseNameParts()}
        If Cur.IsKw("WITH") AndAlso Peek().IsOp("(") Then
            Nxt()
            SkipParens()
        End If
        If AcceptKw("FROM") Then s.From = ParseFromList()
        If AcceptKw("WHERE") Then s.Where = ParseExpr()
        Return s
    End Function

    ' ---------------------------------------------------------------- DDL
    Private Function ParseCreate() As Stmt
        ExpectKw("CREATE")
        If AcceptKw("TABLE") Then Return ParseCreateTable()
        Dim uniq = AcceptKw("UNIQUE")
        If Not AcceptKw("CLUSTERED") Then AcceptKw("NONCLUSTERED")
        If AcceptKw("INDEX") Then
            Dim s As New CreateIndexStmt With {.Unique = uniq}
            s.Name = ExpectIdent()
            ExpectKw("ON")
            s.Table = ParseNameParts()
            ExpectOp("(")
            Do
                s.Columns.Add(ExpectIdent())
                If Not AcceptKw("ASC") Then AcceptKw("DESC")
            Loop While AcceptOp(",")
            ExpectOp(")")
            If AcceptKw("INCLUDE") Then SkipParensFromHere()
            ' A filtered index's WHERE clause is parsed and thrown away. The index, and a UNIQUE
            ' index's check, therefore covers every row instead of only the filtered ones as in
            ' SQL Server.
            If AcceptKw("WHERE") Then ParseExpr()
            SkipStorageOptions()
            Return s
        End If
        Throw Fail()
    End Function

    Private Sub SkipParensFromHere()
        If Cur.IsOp("(") Then SkipParens() Else Throw Fail()
    End Sub

    ' WITH (...) / WITH FILLFACTOR = n / ON [PRIMARY] / ON ps(col) / TEXTIMAGE_ON x / FILESTREAM_ON x
    Private Sub SkipStorageOptions()
        While True
            If Cur.IsKw("WITH") Then
                Nxt()
                If Cur.IsOp("(") Then
                    SkipParens()
                Else
                    ExpectIdent()
                    If AcceptOp("=") Then Nxt()
                End If
            ElseIf Cur.IsKw("ON") AndAlso (Peek().Kind = TokKind.Ident) Then
                Nxt()
                Nxt()
                If Cur.IsOp("(") Then SkipParens()
            ElseIf Cur.IsKw("TEXTIMAGE_ON") OrElse Cur.IsKw("FILESTREAM_ON") Then
                Nxt()
                Nxt()
            Else
                Exit While
            End If
        End While
    End Sub

    Private Function ParseCreateTable() As CreateTableStmt
        Dim s As New CreateTableStmt With {.Table = ParseNameParts()}
        ExpectOp("(")
        Do
            If Cur.IsOp(")") Then Exit Do  ' tolerate a trailing comma
            If Cur.IsKw("CONSTRAINT") OrElse Cur.IsKw("PRIMARY") OrElse Cur.IsKw("UNIQUE") OrElse Cur.IsKw("FOREIGN") OrElse Cur.IsKw("CHECK") Then
                s.Constraints.Add(ParseTableConstraint())
            Else
                Dim col = ParseColumnDef(s.Constraints)
                s.Columns.Add(col)
            End If
        Loop While AcceptOp(",")
        ExpectOp(")")
        SkipStorageOptions()
        Return s
    End Function

    Public Function ParseTypeSpec() As TypeSpec
        Dim parts = ParseNameParts()
        Dim nm = parts(parts.Count - 1).ToLowerInvariant()
        If nm = "character" OrElse nm = "char" Then
            If AcceptKw("VARYING") Then nm = "varchar"
        End If
        If nm = "national" Then
            ExpectIdent()
            nm = If(AcceptKw("VARYING"), "nvarchar", "nchar")
        End If
        If nm = "double" Then
            AcceptKw("PRECISION")
            nm = "float"
        End If
        Dim ts As New TypeSpec With {.Name = nm}
        Select Case nm
            Case "int", "integer"
                ts.Name = "int"
            Case "bigint", "smallint", "tinyint", "bit", "float", "real", "money", "smallmoney", "datetime", "smalldatetime",
                 "date", "datetime2", "time", "datetimeoffset", "text", "ntext", "image", "uniqueidentifier", "timestamp",
                 "rowversion", "xml", "sql_variant", "sysname", "char", "varchar", "nchar", "nvarchar", "binary", "varbinary",
                 "decimal", "numeric", "dec"
            Case Else
                Throw New TsqlError(2715, 16, 6, "Column, parameter, or variable #1: Cannot find data type " & parts(parts.Count - 1) & ".") With {.AbortsBatch = True}
        End Select
        If ts.Name = "dec" Then ts.Name = "decimal"
        Dim args As New List(Of String)
        If Cur.IsOp("(") Then
            Nxt()
            Do
                If Cur.IsKw("MAX") OrElse (Cur.Kind = TokKind.Ident AndAlso Cur.Text.Equals("max", StringComparison.OrdinalIgnoreCase)) Then
                    Nxt()
                    args.Add("-1")
                ElseIf Cur.Kind = TokKind.Num Then
                    args.Add(Nxt().Text)
                Else
                    Throw Fail()
                End If
            Loop While AcceptOp(",")
            ExpectOp(")")
        End If
        Select Case ts.Name
            Case "char", "varchar", "nchar", "nvarchar", "binary", "varbinary"
                ts.Length = If(args.Count > 0, CInt(args(0)), 1)
            Case "decimal", "numeric"
                ts.Precision = If(args.Count > 0, CInt(args(0)), 18)
                ts.Scale = If(args.Count > 1, CInt(args(1)), 0)
            Case "float"
                If args.Count > 0 AndAlso CInt(args(0)) <= 24 Then ts.Name = "real"
            Case "sysname"
                ts.Name = "nvarchar" : ts.Length = 128
            ' datetime2 and datetimeoffset become datetime. The offset of datetimeoffset and
            ' datetime2's 100-nanosecond precision are not part of the resulting type.
            Case "datetime2", "datetimeoffset"
                ts.Name = "datetime"
            ' money and smallmoney become decimal(19,4) and decimal(10,4), uniqueidentifier
            ' becomes nvarchar(36), and time becomes varchar(16). These values compare and sort as
            ' decimals and text. SQL Server, for example, orders uniqueidentifier by its byte
            ' groups, not as text.
            Case "money"
                ts.Name = "decimal" : ts.Precision = 19 : ts.Scale = 4
            Case "smallmoney"
                ts.Name = "decimal" : ts.Precision = 10 : ts.Scale = 4
            Case "uniqueidentifier"
                ts.Name = "nvarchar" : ts.Length = 36
            Case "time"
                ts.Name = "varchar" : ts.Length = 16
        End Select
        Return ts
    End Function

    ' For CAST/CONVERT the default length of char types is 30.
    Private Function ParseCastType() As TypeSpec
        Dim hadParen = Peek().IsOp("(")
        Dim ts = ParseTypeSpec()
        If Not hadParen AndAlso (ts.Name = "char" OrElse ts.Name = "varchar" OrElse ts.Name = "nchar" OrElse ts.Name = "nvarchar") Then ts.Length = 30
        Return ts
    End Function

    Private Function ParseColumnDef(tableCons As List(Of ConstraintSpec)) As ColumnSpec
        Dim c As New ColumnSpec With {.Name = ExpectIdent()}
        ' Computed columns written as name AS expression are rejected, though SQL Server supports
        ' them.
        If Cur.IsKw("AS") Then Throw Fail()
        c.Type = ParseTypeSpec()
        While True
            ' The COLLATE clause is read and dropped, so it does not change comparisons as it
            ' would in SQL Server.
            If AcceptKw("COLLATE") Then
                ExpectIdent()
            ElseIf Cur.IsKw("IDENTITY") Then
                Nxt()
                c.Identity = True
                If AcceptOp("(") Then
                    c.IdentSeed = CLng(ParseSignedNumber())
                    ExpectOp(",")
                    c.IdentIncr = CLng(ParseSignedNumber())
                    ExpectOp(")")
                End If
            ElseIf Cur.IsKw("NOT") AndAlso Peek().IsKw("NULL") Then
                Nxt() : Nxt()
                c.Nullable = False
                c.NullSpecified = True
            ElseIf Cur.IsKw("NOT") AndAlso Peek().IsKw("FOR") Then
                Nxt() : Nxt() : ExpectIdent()
            ElseIf Cur.IsKw("NULL") Then
                Nxt()
                c.Nullable = True
                c.NullSpecified = True
            ElseIf Cur.IsKw("ROWGUIDCOL") OrElse Cur.IsKw("SPARSE") Then
                Nxt()
            ElseIf Cur.IsKw("CONSTRAINT") OrElse Cur.IsKw("DEFAULT") OrElse Cur.IsKw("PRIMARY") OrElse Cur.IsKw("UNIQUE") OrElse Cur.IsKw("CHECK") OrElse Cur.IsKw("REFERENCES") OrElse Cur.IsKw("FOREIGN") Then
                Dim nm As String = Nothing
                If AcceptKw("CONSTRAINT") Then nm = ExpectIdent()
                ' A column DEFAULT followed by WITH VALUES, as in ALTER TABLE t ADD c int NULL
                ' DEFAULT 0 WITH VALUES, stops this loop at WITH. That WITH is then left over and
                ' raises error 156, though SQL Server accepts the statement.
                If AcceptKw("DEFAULT") Then
                    c.DefaultExpr = ParseExprText()
                    c.DefaultName = nm
                ElseIf Cur.IsKw("PRIMARY") OrElse Cur.IsKw("UNIQUE") Then
                    Dim cs As New ConstraintSpec With {.Name = nm}
                    If AcceptKw("PRIMARY") Then
                        ExpectKw("KEY")
                        cs.Kind = "PK"
                    Else
                        Nxt()
                        cs.Kind = "UNIQUE"
                    End If
                    If AcceptKw("NONCLUSTERED") Then cs.Clustered = False Else AcceptKw("CLUSTERED")
                    cs.Columns.Add(c.Name)
                    SkipStorageOptions()
                    tableCons.Add(cs)
                ElseIf AcceptKw("CHECK") Then
                    If Cur.IsKw("NOT") Then
                        Nxt() : ExpectKw("FOR") : ExpectIdent()
                    End If
                    ' The CHECK expression is skipped rather than kept, so CHECK constraints are
                    ' never evaluated. ParseReferences likewise keeps no target, so foreign keys
                    ' are not enforced as in SQL Server.
                    SkipParens()
                ElseIf AcceptKw("FOREIGN") Then
                    ExpectKw("KEY")
                    ParseReferences()
                ElseIf Cur.IsKw("REFERENCES") Then
                    ParseReferences()
                Else
                    Throw Fail()
                End If
            Else
                Exit While
            End If
        End While
        Return c
    End Function

    Private Sub ParseReferences()
        ExpectKw("REFERENCES")
        ParseNameParts()
        If Cur.IsOp("(") Then SkipParens()
        While Cur.IsKw("ON") AndAlso (Peek().IsKw("DELETE") OrElse Peek().IsKw("UPDATE"))
            Nxt() : Nxt()
            If AcceptKw("NO") Then
                ExpectIdent()
            ElseIf AcceptKw("SET") Then
                Nxt()
            Else
                ExpectIdent()
            End If
        End While
        If Cur.IsKw("NOT") AndAlso Peek().IsKw("FOR") Then
            Nxt() : Nxt() : ExpectIdent()
        End If
    End Sub

    Private Function ParseSignedNumber() As Decimal
        Dim neg = AcceptOp("-")
        If Cur.Kind <> TokKind.Num Then Throw Fail()
        Dim v = Decimal.Parse(Nxt().Text, NumberStyles.Float, CultureInfo.InvariantCulture)
        Return If(neg, -v, v)
    End Function

    ' Parses an expression and returns its original text (used for DEFAULT definitions).
    Private Function ParseExprText() As String
        Dim startTok = p
        ParseAdditive()
        Return TextBetween(startTok, p)
    End Function

    Private Function TextBetween(a As Integer, b As Integer) As String
        Dim sb As New Text.StringBuilder
        For i = a To b - 1
            Dim t = toks(i)
            Select Case t.Kind
                Case TokKind.Str
                    sb.Append(If(t.Unicode, "N", "")).Append("'").Append(t.Text.Replace("'", "''")).Append("'")
                Case TokKind.Ident
                    If t.Quoted Then sb.Append("[").Append(t.Text.Replace("]", "]]")).Append("]") Else sb.Append(t.Text)
                Case Else
                    sb.Append(t.Text)
            End Select
            sb.Append(" ")
        Next
        Return sb.ToString().Trim()
    End Function

    Private Function ParseTableConstraint() As ConstraintSpec
        Dim cs As New ConstraintSpec
        If AcceptKw("CONSTRAINT") Then cs.Name = ExpectIdent()
        If AcceptKw("PRIMARY") Then
            ExpectKw("KEY")
            cs.Kind = "PK"
        ElseIf AcceptKw("UNIQUE") Then
            cs.Kind = "UNIQUE"
        ElseIf AcceptKw("FOREIGN") Then
            ExpectKw("KEY")
            cs.Kind = "FK"
            SkipParens()
            ParseReferences()
            Return cs
        ElseIf AcceptKw("CHECK") Then
            cs.Kind = "CHECK"
            If Cur.IsKw("NOT") Then
                Nxt() : ExpectKw("FOR") : ExpectIdent()
            End If
            SkipParens()
            Return cs
        ElseIf AcceptKw("DEFAULT") Then
            cs.Kind = "DEFAULT"
            cs.DefaultExpr = ParseExprText()
            ExpectKw("FOR")
            cs.ForColumn = ExpectIdent()
            If AcceptKw("WITH") Then ExpectKw("VALUES")
            Return cs
        Else
            Throw Fail()
        End If
        If AcceptKw("NONCLUSTERED") Then cs.Clustered = False Else AcceptKw("CLUSTERED")
        ExpectOp("(")
        Do
            cs.Columns.Add(ExpectIdent())
            If Not AcceptKw("ASC") Then AcceptKw("DESC")
        Loop While AcceptOp(",")
        ExpectOp(")")
        SkipStorageOptions()
        Return cs
    End Function

    Private Function ParseAlter() As Stmt
        ExpectKw("ALTER")
        If AcceptKw("INDEX") Then
            Dim s As New AlterIndexStmt
            If AcceptKw("ALL") Then
                s.Name = Nothing
            Else
                s.Name = ExpectIdent()
            End If
            ExpectKw("ON")
            s.Table = ParseNameParts()
            ' REBUILD, REORGANIZE and DISABLE all yield the same AlterIndexStmt with nothing
            ' recording which word was used. A DISABLE therefore cannot take effect as it does in
            ' SQL Server.
            If Cur.IsKw("REBUILD") OrElse Cur.IsKw("REORGANIZE") OrElse Cur.IsKw("DISABLE") Then
                Nxt()
            Else
                Throw Fail()
            End If
            If Cur.IsKw("PARTITION") Then
                Nxt() : ExpectOp("=") : Nxt()
            End If
            SkipStorageOptions()
            Return s
        End If
        ExpectKw("TABLE")
        Dim a As New AlterTableStmt With {.Table = ParseNameParts()}
        If Cur.IsKw("WITH") AndAlso (Peek().IsKw("CHECK") OrElse Peek().IsKw("NOCHECK")) Then
            Nxt() : Nxt()
        End If
        If Cur.IsKw("CHECK") OrElse Cur.IsKw("NOCHECK") Then
            Nxt()
            ExpectKw("CONSTRAINT")
            If Not AcceptKw("ALL") Then ExpectIdent()
            a.Action = "NOOP"
            Return a
        End If
        If AcceptKw("ADD") Then
            a.Action = "ADD"
            Do
                If Cur.IsKw("CONSTRAINT") OrElse Cur.IsKw("PRIMARY") OrElse Cur.IsKw("UNIQUE") OrElse Cur.IsKw("FOREIGN") OrElse Cur.IsKw("CHECK") OrElse Cur.IsKw("DEFAULT") Then
                    a.AddConstraints.Add(ParseTableConstraint())
                Else
                    AcceptKw("COLUMN")
                    a.AddColumns.Add(ParseColumnDef(a.AddConstraints))
                End If
            Loop While AcceptOp(",")
            Return a
        End If
        If AcceptKw("ALTER") Then
            ExpectKw("COLUMN")
            a.Action = "ALTERCOL"
            Dim c As New ColumnSpec With {.Name = ExpectIdent()}
            c.Type = ParseTypeSpec()
            While True
                If AcceptKw("COLLATE") Then
                    ExpectIdent()
                ElseIf Cur.IsKw("NOT") AndAlso Peek().IsKw("NULL") Then
                    Nxt() : Nxt()
                    c.Nullable = False : c.NullSpecified = True
                ElseIf AcceptKw("NULL") Then
                    c.Nullable = True : c.NullSpecified = True
                ElseIf Cur.IsKw("SPARSE") Then
                    Nxt()
                Else
                    Exit While
                End If
            End While
            a.AlterColumn = c
            Return a
        End If
        If AcceptKw("DROP") Then
            If AcceptKw("COLUMN") Then
                a.Action = "DROPCOL"
            Else
                AcceptKw("CONSTRAINT")
                a.Action = "DROPCONS"
            End If
            If Cur.IsKw("IF") AndAlso Peek().IsKw("EXISTS") Then
                Nxt() : Nxt()
                a.IfExists = True
            End If
            Do
                a.DropNames.Add(ExpectIdent())
            Loop While AcceptOp(",")
            Return a
        End If
        Throw Fail()
    End Function

    Private Function ParseDrop() As Stmt
        ExpectKw("DROP")
        If AcceptKw("TABLE") Then
            Dim s As New DropTableStmt
            If Cur.IsKw("IF") AndAlso Peek().IsKw("EXISTS") Then
                Nxt() : Nxt()
                s.IfExists = True
            End If
            Do
                s.Tables.Add(ParseNameParts())
            Loop While AcceptOp(",")
            Return s
        End If
        If AcceptKw("INDEX") Then
            Dim s As New DropIndexStmt
            Dim parts = ParseNameParts()
            If AcceptKw("ON") Then
                s.Name = parts(parts.Count - 1)
                s.Table = ParseNameParts()
            Else
                If parts.Count < 2 Then Throw Fail()
                s.Name = parts(parts.Count - 1)
                s.Table = parts.GetRange(0, parts.Count - 1)
            End If
            Return s
        End If
        Throw Fail()
    End Function

    Private Function ParseSet() As SetStmt
        ExpectKw("SET")
        Dim s As New SetStmt
        ' SET @variable = value is rejected here. Option values given as a variable, such as SET
        ' ROWCOUNT @n, also fail at the value check below.
        If Cur.Kind = TokKind.Param Then Throw Fail()
        Dim first = ExpectIdentOrKw()
        s.Options.Add(first.ToUpperInvariant())
        Select Case first.ToUpperInvariant()
            Case "TRANSACTION"
                ExpectKw("ISOLATION")
                ExpectKw("LEVEL")
                Dim sb As New Text.StringBuilder
                While Cur.Kind = TokKind.Ident AndAlso Not StartsStatement(Cur) AndAlso
                      (Cur.IsKw("READ") OrElse Cur.IsKw("COMMITTED") OrElse Cur.IsKw("UNCOMMITTED") OrElse Cur.IsKw("REPEATABLE") OrElse Cur.IsKw("SERIALIZABLE") OrElse Cur.IsKw("SNAPSHOT"))
                    sb.Append(Nxt().Text).Append(" ")
                End While
                s.Value = sb.ToString().Trim()
                Return s
            Case "IDENTITY_INSERT"
                s.Table = ParseNameParts()
                s.Value = ExpectIdentOrKw().ToUpperInvariant()
                Return s
        End Select
        While AcceptOp(",")
            s.Options.Add(ExpectIdentOrKw().ToUpperInvariant())
        End While
        ' value: ON / OFF / identifier / number / string
        Dim t = Cur
        Select Case t.Kind
            Case TokKind.Ident, TokKind.Num, TokKind.Str
                Nxt()
                s.Value = t.Text
            Case TokKind.Op
                If t.Text = "-" AndAlso Peek().Kind = TokKind.Num Then
                    Nxt()
                    s.Value = "-" & Nxt().Text
                Else
                    Throw Fail()
                End If
            Case Else
                Throw Fail()
        End Select
        Return s
    End Function

    Private Function ExpectIdentOrKw() As String
        If Cur.Kind = TokKind.Ident Then Return Nxt().Text
        Throw Fail()
    End Function

    ' ---------------------------------------------------------------- expressions
    Public Function ParseExpr() As Expr
        Return ParseOr()
    End Function

    Private Function ParseOr() As Expr
        Dim l = ParseAnd()
        While Cur.IsKw("OR")
            Nxt()
            l = New Expr With {.Kind = ExprKind.Binary, .Op = "OR", .Left = l, .Right = ParseAnd()}
        End While
        Return l
    End Function

    Private Function ParseAnd() As Expr
        Dim l = ParseNot()
        While Cur.IsKw("AND")
            Nxt()
            l = New Expr With {.Kind = ExprKind.Binary, .Op = "AND", .Left = l, .Right = ParseNot()}
        End While
        Return l
    End Function

    Private Function ParseNot() As Expr
        If Cur.IsKw("NOT") Then
            Nxt()
            Return New Expr With {.Kind = ExprKind.NotE, .Left = ParseNot()}
        End If
        Return ParsePredicate()
    End Function

    Private Function ParsePredicate() As Expr
        If Cur.IsKw("EXISTS") Then
            Nxt()
            ExpectOp("(")
            Dim q = ParseSelectUnion()
            ExpectOp(")")
            Return New Expr With {.Kind = ExprKind.Exists, .Query = q}
        End If
        Dim l = ParseAdditive()
        Dim t = Cur
        If t.Kind = TokKind.Op Then
            Select Case t.Text
                Case "=", "<>", "!=", "<", ">", "<=", ">=", "!<", "!>"
                    Nxt()
                    Dim op = t.Text
                    If op = "!=" Then op = "<>"
                    If op = "!<" Then op = ">="
                    If op = "!>" Then op = "<="
                    ' Comparisons against ALL, ANY or SOME (subquery) are rejected, though SQL
                    ' Server supports them.
                    If Cur.IsKw("ALL") OrElse Cur.IsKw("ANY") OrElse Cur.IsKw("SOME") Then Throw Fail()
                    Return New Expr With {.Kind = ExprKind.Binary, .Op = op, .Left = l, .Right = ParseAdditive()}
            End Select
        End If
        Dim neg = False
        If Cur.IsKw("NOT") AndAlso (Peek().IsKw("LIKE") OrElse Peek().IsKw("IN") OrElse Peek().IsKw("BETWEEN")) Then
            Nxt()
            neg = True
        End If
        If AcceptKw("LIKE") Then
            Dim e As New Expr With {.Kind = ExprKind.LikeE, .Left = l, .Right = ParseAdditive(), .Negated = neg}
            If AcceptKw("ESCAPE") Then e.Third = ParseAdditive()
            Return e
        End If
        If AcceptKw("IN") Then
            ExpectOp("(")
            If Cur.IsKw("SELECT") Then
                Dim q = ParseSelectUnion()
                ExpectOp(")")
                Return New Expr With {.Kind = ExprKind.InSub, .Left = l, .Query = q, .Negated = neg}
            End If
            Dim e As New Expr With {.Kind = ExprKind.InList, .Left = l, .Negated = neg}
            Do
                e.Args.Add(ParseExpr())
            Loop While AcceptOp(",")
            ExpectOp(")")
            Return e
        End If
        If AcceptKw("BETWEEN") Then
            Dim lo = ParseAdditive()
            ExpectKw("AND")
            Dim hi = ParseAdditive()
            Return New Expr With {.Kind = ExprKind.Between, .Left = l, .Right = lo, .Third = hi, .Negated = neg}
        End If
        If neg Then Throw Fail()
        If Cur.IsKw("IS") Then
            Nxt()
            Dim n = AcceptKw("NOT")
            ExpectKw("NULL")
            Return New Expr With {.Kind = ExprKind.IsNull, .Left = l, .Negated = n}
        End If
        Return l
    End Function

    Private Function ParseAdditive() As Expr
        Dim l = ParseMul()
        While Cur.Kind = TokKind.Op AndAlso (Cur.Text = "+" OrElse Cur.Text = "-" OrElse Cur.Text = "&" OrElse Cur.Text = "|" OrElse Cur.Text = "^" OrElse Cur.Text = "||")
            Dim op = Nxt().Text
            l = New Expr With {.Kind = ExprKind.Binary, .Op = op, .Left = l, .Right = ParseMul()}
        End While
        Return l
    End Function

    Private Function ParseMul() As Expr
        Dim l = ParseUnary()
        While Cur.Kind = TokKind.Op AndAlso (Cur.Text = "*" OrElse Cur.Text = "/" OrElse Cur.Text = "%")
            Dim op = Nxt().Text
            l = New Expr With {.Kind = ExprKind.Binary, .Op = op, .Left = l, .Right = ParseUnary()}
        End While
        Return l
    End Function

    Private Function ParseUnary() As Expr
        If Cur.IsOp("-") OrElse Cur.IsOp("+") OrElse Cur.IsOp("~") Then
            Dim op = Nxt().Text
            Dim operand = ParseUnary()
            If op = "-" AndAlso operand.Kind = ExprKind.Lit AndAlso operand.Value IsNot Nothing AndAlso Not TypeOf operand.Value Is String Then
                Dim v = operand.Value
                If TypeOf v Is Long Then
                    operand.Value = -CLng(v)
                ElseIf TypeOf v Is Decimal Then
                    operand.Value = -CDec(v)
                ElseIf TypeOf v Is Double Then
                    operand.Value = -CDbl(v)
                End If
                operand.LitText = "-" & operand.LitText
                Return operand
            End If
            If op = "+" Then Return operand
            Return New Expr With {.Kind = ExprKind.Unary, .Op = op, .Left = operand}
        End If
        Return ParsePrimary()
    End Function

    Private Function ParsePrimary() As Expr
        Dim t = Cur
        Dim e As Expr
        Select Case t.Kind
            Case TokKind.Num
                Nxt()
                e = NumberLiteral(t.Text)
            Case TokKind.Str
                Nxt()
                e = New Expr With {.Kind = ExprKind.Lit, .Value = t.Text, .Unicode = t.Unicode, .LitText = t.Text}
            Case TokKind.Param
                Nxt()
                If t.Text.StartsWith("@@") Then
                    e = New Expr With {.Kind = ExprKind.Func, .Name = t.Text.ToUpperInvariant()}
                Else
                    e = New Expr With {.Kind = ExprKind.Param, .Name = t.Text}
                End If
            Case TokKind.Op
                If t.Text = "(" Then
                    Nxt()
                    If Cur.IsKw("SELECT") Then
                        Dim q = ParseSelectUnion()
                        ExpectOp(")")
                        e = New Expr With {.Kind = ExprKind.SubQuery, .Query = q}
                    Else
                        e = ParseExpr()
                        ExpectOp(")")
                    End If
                Else
                    Throw Fail()
                End If
            Case TokKind.Ident
                e = ParseIdentExpr()
            Case Else
                Throw Fail()
        End Select
        ' A COLLATE after an expression is read and dropped, so it does not change comparison or
        ' sorting as it would in SQL Server.
        If Cur.IsKw("COLLATE") Then
            Nxt()
            ExpectIdent()
        End If
        Return e
    End Function

    Private Function NumberLiteral(text As String) As Expr
        If text.StartsWith("0x", StringComparison.OrdinalIgnoreCase) Then
            Dim v As Long = 0
            ' A 0x constant becomes a Long integer, whereas SQL Server makes it a binary value. 0x
            ' alone gives 0 here rather than an empty binary value.
            If text.Length > 2 Then v = Long.Parse(text.Substring(2), NumberStyles.HexNumber, CultureInfo.InvariantCulture)
            Return Expr.Literal(v, text)
        End If
        If text.IndexOfAny({"e"c, "E"c}) >= 0 Then
            Return Expr.Literal(Double.Parse(text, NumberStyles.Float, CultureInfo.InvariantCulture), text)
        End If
        If text.Contains(".") Then
            Return Expr.Literal(Decimal.Parse(text, NumberStyles.Float, CultureInfo.InvariantCulture), text)
        End If
        Dim lv As Long
        ' Any integer that fits a Long stays an integer, for example 3000000000. SQL Server types
        ' integer constants beyond the int range as decimal, which is numeric(10,0) for that
        ' value.
        If Long.TryParse(text, NumberStyles.None, CultureInfo.InvariantCulture, lv) Then Return Expr.Literal(lv, text)
        Return Expr.Literal(Decimal.Parse(text, NumberStyles.Float, CultureInfo.InvariantCulture), text)
    End Function

    Private Function ParseIdentExpr() As Expr
        Dim t = Cur
        If Not t.Quoted Then
            Select Case t.Text.ToUpperInvariant()
                Case "NULL"
                    Nxt()
                    Return Expr.Literal(Nothing, "NULL")
                Case "CASE"
                    Return ParseCase()
                Case "CAST", "TRY_CAST"
                    If Peek().IsOp("(") Then
                        Nxt() : Nxt()
                        Dim inner = ParseExpr()
                        ExpectKw("AS")
                        Dim ts = ParseCastType()
                        ExpectOp(")")
                        Return New Expr With {.Kind = ExprKind.Cast, .Left = inner, .CastType = ts, .Name = t.Text.ToUpperInvariant()}
                    End If
                Case "CONVERT", "TRY_CONVERT"
                    If Peek().IsOp("(") Then
                        Nxt() : Nxt()
                        Dim ts = ParseCastType()
                        ExpectOp(",")
                        Dim inner = ParseExpr()
                        ' TRY_CONVERT is stored under the name CONVERT, so the node no longer
                        ' shows the TRY form. In SQL Server, TRY_CONVERT returns NULL on a failed
                        ' conversion instead of raising an error. TRY_CAST above keeps its own
                        ' name.
                        Dim e As New Expr With {.Kind = ExprKind.Cast, .Left = inner, .CastType = ts, .Name = "CONVERT"}
                        If AcceptOp(",") Then e.Style = ParseExpr()
                        ExpectOp(")")
                        Return e
                    End If
                Case "CURRENT_TIMESTAMP"
                    Nxt()
                    Return New Expr With {.Kind = ExprKind.Func, .Name = "GETDATE"}
            End Select
            If Reserved.Contains(t.Text) AndAlso Not (Peek().IsOp("(") AndAlso (t.IsKw("LEFT") OrElse t.IsKw("RIGHT"))) Then Throw Fail()
        End If
        ' function call?
        If Peek().IsOp("(") AndAlso Not t.Quoted Then
            Dim name = Nxt().Text.ToUpperInvariant()
            Nxt()
            Dim f As New Expr With {.Kind = ExprKind.Func, .Name = name}
            If AcceptOp(")") Then Return f
            If Cur.IsOp("*") AndAlso Peek().IsOp(")") Then
                Nxt() : Nxt()
                f.CountStar = True
                Return f
            End If
            If AcceptKw("DISTINCT") Then
                f.Distinct = True
            Else
                AcceptKw("ALL")
            End If
            Select Case name
                Case "DATEADD", "DATEDIFF", "DATEPART", "DATENAME"
                    ' first argument is a date part keyword
                    Dim dp = ExpectIdentOrKw()
                    f.Args.Add(New Expr With {.Kind = ExprKind.Lit, .Value = dp.ToLowerInvariant(), .LitText = dp})
                    If AcceptOp(",") Then
                        Do
                            f.Args.Add(ParseExpr())
                        Loop While AcceptOp(",")
                    End If
                    ExpectOp(")")
                    Return f
            End Select
            Do
                f.Args.Add(ParseExpr())
            Loop While AcceptOp(",")
            ExpectOp(")")
            Return f
        End If
        ' column reference a.b.c
        Dim parts As New List(Of String)
        parts.Add(Nxt().Text)
        While Cur.IsOp(".")
            Nxt()
            If Cur.IsOp(".") Then
                parts.Add("")
                Continue While
            End If
            If Cur.Kind <> TokKind.Ident Then Throw Fail()
            parts.Add(Nxt().Text)
        End While
        Return New Expr With {.Kind = ExprKind.Col, .Parts = parts}
    End Function

    Private Function ParseCase() As Expr
        ExpectKw("CASE")
        Dim e As New Expr With {.Kind = ExprKind.CaseE}
        If Not Cur.IsKw("WHEN") Then e.Left = ParseExpr()
        While AcceptKw("WHEN")
            e.Whens.Add(ParseExpr())
            ExpectKw("THEN")
            e.Whens.Add(ParseExpr())
        End While
        If e.Whens.Count = 0 Then Throw Fail()
        If AcceptKw("ELSE") Then e.ElseE = ParseExpr()
        ExpectKw("END")
        Return e
    End Function

    ' Parses the parameter declaration list of sp_executesql: "@p1 nvarchar(2),@p2 int"
    Public Shared Function ParseParamDecls(decl As String) As Dictionary(Of String, TypeSpec)
        Dim d As New Dictionary(Of String, TypeSpec)(StringComparer.OrdinalIgnoreCase)
        If String.IsNullOrWhiteSpace(decl) Then Return d
        Dim ps As New Parser(decl)
        While ps.Cur.Kind = TokKind.Param
            Dim nm = ps.Nxt().Text
            ps.AcceptKw("AS")
            Dim ts As TypeSpec
            Try
                ts = ps.ParseTypeSpec()
            Catch ex As TsqlError
                ' An unknown type in a declaration falls back to nvarchar(4000) here, instead of
                ' failing as sp_executesql does in SQL Server.
                ts = New TypeSpec With {.Name = "nvarchar", .Length = 4000}
            End Try
            If ps.Cur.IsKw("OUTPUT") OrElse ps.Cur.IsKw("OUT") Then ps.Nxt()
            If ps.Cur.IsOp("=") Then
                ps.Nxt()
                ps.ParseExpr()
            End If
            d(nm) = ts
            If Not ps.AcceptOp(",") Then Exit While
        End While
        Return d
    End Function

End Class
