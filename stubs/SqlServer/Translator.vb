' SQL Server stand-in, written for the ZenneLin project: turns parsed T-SQL into SQLite SQL. Names
' are resolved against the catalog (so unknown tables/columns give SQL Server's 208/207), result
' columns get SQL Server types from the declared column types, '+' follows SQL Server's rule,
' comparisons with datetime/number columns convert the other side as SQL Server does, and text
' comparisons use the TSQLCI collation.
Option Strict On
Option Infer On

Imports System.Globalization
Imports System.Text

''' <summary>
''' Translates parsed T-SQL statements into SQLite SQL strings through TranslateSelect,
''' TranslateInsert, TranslateUpdate and TranslateDelete. Each query level gets a Scope of named
''' sources, and column names are resolved through that Scope and then its parents. Expressions go
''' through EmitExpr, which returns a Typed holding the SQLite text together with an inferred SQL
''' Server type. Those types decide the text collation, the conversions around comparisons and '+',
''' and the result column types that are recorded as OutColumn entries in a SelectResult. Name and
''' syntax problems are raised as TsqlError with SQL Server's error numbers, and every parameter met
''' along the way is added to UsedParams.
''' </summary>
Public Class OutColumn
    Public Name As String
    Public Type As TypeSpec             ' Nothing: decided from the values
    Public Nullable As Boolean = True
    Public Identity As Boolean
    Public BaseTable As TableDef
    Public BaseColumn As ColumnDef
    Public IsKey As Boolean
    Public Hidden As Boolean
End Class

Public Class Typed
    Public Sql As String
    Public T As TypeSpec
    Public SrcCol As ColumnDef
    Public SrcTable As TableDef
    Public IsLit As Boolean
    Public LitValue As Object
    Public Chain As String      ' "||" or "+" when Sql is a parenthesised flat chain of that operator
End Class

Public Class Source
    Public Name As String
    Public Ref As String
    Public Table As TableDef
    Public Cols As List(Of OutColumn)
End Class

Public Class Scope
    Public Parent As Scope
    Public Sources As New List(Of Source)
    Public OutCols As List(Of OutColumn)
    Public OutNames As List(Of String)
End Class

Public Class SelectResult
    Public Sql As String
    Public Cols As New List(Of OutColumn)
    Public Tables As New List(Of TableDef)
End Class

Public Class Translator
    Private ReadOnly Db As Database
    Private ReadOnly ParamTypes As Dictionary(Of String, TypeSpec)
    Public ReadOnly UsedParams As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    Public Browse As Boolean

    Public Sub New(db As Database, paramTypes As Dictionary(Of String, TypeSpec))
        Me.Db = db
        Me.ParamTypes = If(paramTypes, New Dictionary(Of String, TypeSpec)(StringComparer.OrdinalIgnoreCase))
    End Sub

    ' ------------------------------------------------------------------ errors
    Public Shared Function InvalidObject(name As String) As TsqlError
        Return New TsqlError(208, 16, 1, "Invalid object name '" & name & "'.") With {.AbortsBatch = True}
    End Function

    Public Shared Function InvalidColumn(name As String) As TsqlError
        Return New TsqlError(207, 16, 1, "Invalid column name '" & name & "'.") With {.AbortsBatch = True}
    End Function

    Public Function TableOf(parts As List(Of String)) As TableDef
        Dim td = Db.FindTable(parts(parts.Count - 1))
        If td Is Nothing Then Throw InvalidObject(String.Join(".", parts))
        Return td
    End Function

    ' ------------------------------------------------------------------ types
    Private Shared Function TS(name As String, Optional len As Integer = 0, Optional prec As Integer = 0, Optional scale As Integer = 0) As TypeSpec
        Return New TypeSpec With {.Name = name, .Length = len, .Precision = prec, .Scale = scale}
    End Function

    Private Shared Function NumRank(t As TypeSpec) As Integer
        Select Case t.Name
            Case "bit" : Return 1
            Case "tinyint" : Return 2
            Case "smallint" : Return 3
            Case "int" : Return 4
            Case "bigint" : Return 5
            Case "decimal", "numeric" : Return 6
            Case "real" : Return 7
            Case "float" : Return 8
        End Select
        Return 0
    End Function

    Private Shared Function ArithType(a As TypeSpec, b As TypeSpec) As TypeSpec
        If a Is Nothing Then Return b
        If b Is Nothing Then Return a
        If Not IsNumType(a) Then Return b
        If Not IsNumType(b) Then Return a
        Dim hi = If(NumRank(a) >= NumRank(b), a, b)
        If hi.Name = "decimal" OrElse hi.Name = "numeric" Then
            Dim s = Math.Max(If(IsIntType(a), 0, a.Scale), If(IsIntType(b), 0, b.Scale))
            ' Two decimal operands always give precision 38 and the larger scale here, whatever
            ' the operator. SQL Server derives precision and scale per operator. For example,
            ' decimal(5,2) * decimal(5,2) gives decimal(11,4) there but decimal(38,2) in this
            ' stub.
            Return TS("decimal", 0, 38, s)
        End If
        If hi.Name = "bit" OrElse hi.Name = "tinyint" OrElse hi.Name = "smallint" Then Return TS("int")
        Return hi.Clone()
    End Function

    Private Shared Function LitType(v As Object, unicode As Boolean, text As String) As TypeSpec
        If v Is Nothing Then Return Nothing
        If TypeOf v Is String Then Return TS(If(unicode, "nvarchar", "varchar"), Math.Max(1, DirectCast(v, String).Length))
        If TypeOf v Is Long Then
            Dim l = DirectCast(v, Long)
            If l >= Integer.MinValue AndAlso l <= Integer.MaxValue Then Return TS("int")
            Return TS("decimal", 0, 19, 0)
        End If
        If TypeOf v Is Decimal Then
            Dim t = text.TrimStart("-"c)
            Dim dot = t.IndexOf("."c)
            Dim sc = If(dot < 0, 0, t.Length - dot - 1)
            Dim pr = Math.Max(t.Replace(".", "").TrimStart("0"c).Length, sc)
            Return TS("decimal", 0, Math.Max(1, pr), sc)
        End If
        Return TS("float")
    End Function

    Private Shared Function SqlLit(v As Object) As String
        If v Is Nothing Then Return "NULL"
        If TypeOf v Is String Then Return "'" & DirectCast(v, String).Replace("'", "''") & "'"
        If TypeOf v Is Double Then Return DirectCast(v, Double).ToString("R", CultureInfo.InvariantCulture)
        Return Convert.ToString(v, CultureInfo.InvariantCulture)
    End Function

    ' ------------------------------------------------------------------ scopes and names
    Private Function AddTableSources(from As List(Of TableRef), sc As Scope, fromSql As StringBuilder) As Boolean
        For i = 0 To from.Count - 1
            Dim tr = from(i)
            Dim src As New Source
            Dim itemSql As String
            If tr.Query IsNot Nothing Then
                If tr.AliasName Is Nothing Then Throw New TsqlError(102, 15, 1, "Incorrect syntax near ')'.") With {.AbortsBatch = True}
                Dim inner = TranslateSelect(tr.Query, sc.Parent, False)
                For idx = 0 To inner.Cols.Count - 1
                    If inner.Cols(idx).Name = "" Then Throw New TsqlError(8155, 16, 2, "No column name was specified for column " & (idx + 1) & " of '" & tr.AliasName & "'.") With {.AbortsBatch = True}
                Next
                src.Name = tr.AliasName
                src.Ref = Database.Q(tr.AliasName)
                src.Cols = inner.Cols
                itemSql = "(" & inner.Sql & ") AS " & src.Ref
            Else
                Dim td = TableOf(tr.Parts)
                src.Table = td
                src.Name = If(tr.AliasName, td.Name)
                src.Ref = Database.Q(src.Name)
                itemSql = Database.Q(td.Name) & If(tr.AliasName IsNot Nothing, " AS " & src.Ref, "")
            End If
            For Each other In sc.Sources
                If String.Equals(other.Name, src.Name, StringComparison.OrdinalIgnoreCase) Then
                    Throw New TsqlError(1013, 16, 1, "The objects """ & src.Name & """ and """ & other.Name & """ in the FROM clause have the same exposed names. Use correlation names to distinguish them.") With {.AbortsBatch = True}
                End If
            Next
            sc.Sources.Add(src)
            If i > 0 Then
                If tr.JoinType Is Nothing Then
                    fromSql.Append(", ")
                Else
                    fromSql.Append(" ").Append(If(tr.JoinType = "CROSS", "CROSS", tr.JoinType)).Append(" JOIN ")
                End If
            End If
            fromSql.Append(itemSql)
            If tr.OnExpr IsNot Nothing Then
                fromSql.Append(" ON ").Append(EmitExpr(tr.OnExpr, sc).Sql)
            End If
        Next
        Return True
    End Function

    Private Function FindColumn(src As Source, name As String, ByRef col As ColumnDef, ByRef oc As OutColumn) As Boolean
        col = Nothing : oc = Nothing
        If src.Table IsNot Nothing Then
            col = src.Table.Col(name)
            Return col IsNot Nothing
        End If
        For Each c In src.Cols
            If String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase) Then
                oc = c
                Return True
            End If
        Next
        Return False
    End Function

    Private Function ColTyped(src As Source, col As ColumnDef, oc As OutColumn) As Typed
        If col IsNot Nothing Then
            Return New Typed With {.Sql = src.Ref & "." & Database.Q(col.Name), .T = col.Type, .SrcCol = col, .SrcTable = src.Table}
        End If
        Return New Typed With {.Sql = src.Ref & "." & Database.Q(oc.Name), .T = oc.Type, .SrcCol = oc.BaseColumn, .SrcTable = oc.BaseTable}
    End Function

    Private Function ResolveColumn(parts As List(Of String), sc As Scope) As Typed
        Dim name = parts(parts.Count - 1)
        If parts.Count = 1 Then
            Dim s = sc
            While s IsNot Nothing
                Dim found As Typed = Nothing
                For Each src In s.Sources
                    Dim col As ColumnDef = Nothing, oc As OutColumn = Nothing
                    If FindColumn(src, name, col, oc) Then
                        If found IsNot Nothing Then Throw New TsqlError(209, 16, 1, "Ambiguous column name '" & name & "'.") With {.AbortsBatch = True}
                        found = ColTyped(src, col, oc)
                    End If
                Next
                If found IsNot Nothing Then Return found
                s = s.Parent
            End While
            Throw InvalidColumn(name)
        End If
        Dim qual = parts(parts.Count - 2)
        Dim s2 = sc
        While s2 IsNot Nothing
            For Each src In s2.Sources
                If String.Equals(src.Name, qual, StringComparison.OrdinalIgnoreCase) Then
                    Dim col As ColumnDef = Nothing, oc As OutColumn = Nothing
                    If FindColumn(src, name, col, oc) Then Return ColTyped(src, col, oc)
                    Throw InvalidColumn(name)
                End If
            Next
            s2 = s2.Parent
        End While
        Throw New TsqlError(4104, 16, 1, "The multi-part identifier """ & String.Join(".", parts) & """ could not be bound.") With {.AbortsBatch = True}
    End Function

    ' ------------------------------------------------------------------ SELECT
    Public Function TranslateSelect(s As SelectStmt, parent As Scope, forceAliases As Boolean) As SelectResult
        Dim res As New SelectResult
        Dim parts As New List(Of String)
        Dim cur = s
        Dim firstCols As List(Of OutColumn) = Nothing
        Dim firstScope As Scope = Nothing
        While cur IsNot Nothing
            Dim sc As New Scope With {.Parent = parent}
            Dim cols As New List(Of OutColumn)
            Dim core = TranslateCore(cur, sc, cols, forceAliases, res, cur Is s AndAlso s.UnionNext Is Nothing)
            If firstCols Is Nothing Then
                firstCols = cols
                firstScope = sc
            ElseIf cols.Count <> firstCols.Count Then
                Throw New TsqlError(205, 16, 1, "All queries combined using a UNION, INTERSECT or EXCEPT operator must have an equal number of expressions in their target lists.") With {.AbortsBatch = True}
            End If
            parts.Add(core)
            If cur.UnionNext IsNot Nothing Then parts.Add(If(cur.UnionAll, " UNION ALL ", " UNION "))
            cur = cur.UnionNext
        End While
        Dim sb As New StringBuilder(String.Concat(parts))
        If s.OrderBy.Count > 0 Then
            sb.Append(" ORDER BY ")
            For i = 0 To s.OrderBy.Count - 1
                If i > 0 Then sb.Append(", ")
                sb.Append(OrderTerm(s.OrderBy(i), firstScope, firstCols, s.UnionNext IsNot Nothing))
            Next
        End If
        If s.Top IsNot Nothing Then
            ' TOP n PERCENT is refused here with error 102, while SQL Server accepts it and
            ' returns that percentage of the rows.
            If s.TopPercent Then Throw New TsqlError(102, 15, 1, "Incorrect syntax near 'PERCENT'.") With {.AbortsBatch = True}
            sb.Append(" LIMIT ").Append(EmitExpr(s.Top, firstScope).Sql)
        End If
        res.Sql = sb.ToString()
        res.Cols = firstCols
        Return res
    End Function

    Private Function OrderTerm(oi As OrderItem, sc As Scope, cols As List(Of OutColumn), isUnion As Boolean) As String
        Dim e = oi.E
        Dim t As Typed = Nothing
        If e.Kind = ExprKind.Lit AndAlso TypeOf e.Value Is Long Then
            Dim k = CInt(DirectCast(e.Value, Long))
            If k < 1 OrElse k > cols.Count Then Throw New TsqlError(108, 16, 1, "The ORDER BY position number " & k & " is out of range of the number of items in the select list.") With {.AbortsBatch = True}
            Return k.ToString() & If(oi.Desc, " DESC", "")
        End If
        If e.Kind = ExprKind.Col AndAlso e.Parts.Count = 1 AndAlso sc.OutNames IsNot Nothing Then
            For i = 0 To sc.OutNames.Count - 1
                If String.Equals(cols(i).Name, e.Parts(0), StringComparison.OrdinalIgnoreCase) AndAlso cols(i).Name <> "" Then
                    Dim sqlName = sc.OutNames(i)
                    Dim coll = If(IsTextType(cols(i).Type) OrElse cols(i).Type Is Nothing, " COLLATE TSQLCI", "")
                    Return sqlName & coll & If(oi.Desc, " DESC", "")
                End If
            Next
        End If
        If isUnion Then Throw New TsqlError(104, 16, 1, "ORDER BY items must appear in the select list if the statement contains a UNION, INTERSECT or EXCEPT operator.") With {.AbortsBatch = True}
        t = EmitExpr(e, sc)
        Dim c = If(IsTextType(t.T), " COLLATE TSQLCI", "")
        Return t.Sql & c & If(oi.Desc, " DESC", "")
    End Function

    Private Function TranslateCore(s As SelectStmt, sc As Scope, cols As List(Of OutColumn), forceAliases As Boolean, res As SelectResult, allowHidden As Boolean) As String
        Dim fromSql As New StringBuilder
        If s.From.Count > 0 Then AddTableSources(s.From, sc, fromSql)
        Dim items As New List(Of String)
        Dim names As New List(Of String)
        For Each it In s.Items
            If it.E.Kind = ExprKind.Star Then
                Dim any = False
                For Each src In sc.Sources
                    If it.E.Parts.Count > 0 AndAlso Not String.Equals(src.Name, it.E.Parts(it.E.Parts.Count - 1), StringComparison.OrdinalIgnoreCase) Then Continue For
                    any = True
                    If src.Table IsNot Nothing Then
                        For Each c In src.Table.Columns
                            items.Add(src.Ref & "." & Database.Q(c.Name))
                            cols.Add(New OutColumn With {.Name = c.Name, .Type = c.Type, .Nullable = c.Nullable, .Identity = c.Identity, .BaseTable = src.Table, .BaseColumn = c})
                        Next
                    Else
                        For Each oc In src.Cols
                            items.Add(src.Ref & "." & Database.Q(oc.Name))
                            cols.Add(New OutColumn With {.Name = oc.Name, .Type = oc.Type, .Nullable = oc.Nullable, .Identity = oc.Identity, .BaseTable = oc.BaseTable, .BaseColumn = oc.BaseColumn})
                        Next
                    End If
                Next
                If Not any Then
                    If it.E.Parts.Count = 0 Then Throw New TsqlError(263, 16, 1, "Must specify table to select from.") With {.AbortsBatch = True}
                    Throw New TsqlError(4104, 16, 1, "The multi-part identifier """ & String.Join(".", it.E.Parts) & """ could not be bound.") With {.AbortsBatch = True}
                End If
                Continue For
            End If
            Dim t = EmitExpr(it.E, sc)
            Dim oc2 As New OutColumn With {.Type = t.T}
            If it.AliasName IsNot Nothing Then
                oc2.Name = it.AliasName
            ElseIf it.E.Kind = ExprKind.Col Then
                oc2.Name = it.E.Parts(it.E.Parts.Count - 1)
            Else
                oc2.Name = ""
            End If
            If t.SrcCol IsNot Nothing AndAlso it.E.Kind = ExprKind.Col Then
                oc2.BaseColumn = t.SrcCol
                oc2.BaseTable = t.SrcTable
                oc2.Nullable = t.SrcCol.Nullable
                oc2.Identity = t.SrcCol.Identity
            End If
            items.Add(t.Sql)
            cols.Add(oc2)
        Next
        ' browse mode: key columns the select list lacks are sent as hidden columns
        If Browse AndAlso allowHidden AndAlso Not s.Distinct Then
            For Each src In sc.Sources
                If src.Table Is Nothing Then Continue For
                For Each pk In src.Table.PkColumns
                    Dim present = False
                    For Each oc In cols
                        If oc.BaseTable Is src.Table AndAlso oc.BaseColumn IsNot Nothing AndAlso String.Equals(oc.BaseColumn.Name, pk, StringComparison.OrdinalIgnoreCase) Then present = True
                    Next
                    If Not present Then
                        Dim c = src.Table.Col(pk)
                        items.Add(src.Ref & "." & Database.Q(c.Name))
                        cols.Add(New OutColumn With {.Name = c.Name, .Type = c.Type, .Nullable = c.Nullable, .Identity = c.Identity, .BaseTable = src.Table, .BaseColumn = c, .Hidden = True})
                    End If
                Next
            Next
        End If
        For Each src In sc.Sources
            If src.Table IsNot Nothing AndAlso Not res.Tables.Contains(src.Table) Then res.Tables.Add(src.Table)
        Next
        For Each oc In cols
            If oc.BaseTable IsNot Nothing AndAlso oc.BaseColumn IsNot Nothing Then oc.IsKey = oc.BaseTable.IsPk(oc.BaseColumn.Name)
        Next
        Dim sb As New StringBuilder("SELECT ")
        If s.Distinct Then sb.Append("DISTINCT ")
        For i = 0 To items.Count - 1
            If i > 0 Then sb.Append(", ")
            Dim nm As String
            If forceAliases Then
                nm = """c" & i & """"
            ElseIf cols(i).Name <> "" Then
                nm = Database.Q(cols(i).Name)
            Else
                nm = """__c" & i & """"
            End If
            names.Add(nm)
            sb.Append(items(i)).Append(" AS ").Append(nm)
        Next
        sc.OutCols = cols
        sc.OutNames = names
        If s.From.Count > 0 Then sb.Append(" FROM ").Append(fromSql.ToString())
        If s.Where IsNot Nothing Then sb.Append(" WHERE ").Append(EmitExpr(s.Where, sc).Sql)
        If s.GroupBy.Count > 0 Then
            sb.Append(" GROUP BY ")
            For i = 0 To s.GroupBy.Count - 1
                If i > 0 Then sb.Append(", ")
                Dim g = EmitExpr(s.GroupBy(i), sc)
                sb.Append(g.Sql)
                If IsTextType(g.T) AndAlso g.SrcCol Is Nothing Then sb.Append(" COLLATE TSQLCI")
            Next
        End If
        If s.Having IsNot Nothing Then sb.Append(" HAVING ").Append(EmitExpr(s.Having, sc).Sql)
        Return sb.ToString()
    End Function

    ' ------------------------------------------------------------------ expressions
    Public Function EmitExpr(e As Expr, sc As Scope) As Typed
        Select Case e.Kind
            Case ExprKind.Lit
                Dim t As New Typed With {.IsLit = True, .LitValue = e.Value, .T = LitType(e.Value, e.Unicode, e.LitText)}
                If TypeOf e.Value Is Decimal Then
                    t.Sql = DirectCast(e.Value, Decimal).ToString(CultureInfo.InvariantCulture)
                Else
                    t.Sql = SqlLit(e.Value)
                End If
                Return t
            Case ExprKind.Col
                Return ResolveColumn(e.Parts, sc)
            Case ExprKind.Param
                Dim nm = e.Name.Substring(1)
                UsedParams.Add(nm)
                Dim pt As TypeSpec = Nothing
                ParamTypes.TryGetValue(e.Name, pt)
                Return New Typed With {.Sql = "@" & nm.ToLowerInvariant(), .T = pt}
            Case ExprKind.Star
                Throw New TsqlError(102, 15, 1, "Incorrect syntax near '*'.") With {.AbortsBatch = True}
            Case ExprKind.Unary
                Dim a = EmitExpr(e.Left, sc)
                Return New Typed With {.Sql = "(" & e.Op & a.Sql & ")", .T = a.T}
            Case ExprKind.NotE
                Return New Typed With {.Sql = "(NOT " & EmitExpr(e.Left, sc).Sql & ")"}
            Case ExprKind.Binary
                Return EmitBinary(e, sc)
            Case ExprKind.LikeE
                Dim a = EmitExpr(e.Left, sc)
                Dim b = EmitExpr(e.Right, sc)
                Dim left = a.Sql
                ' char(n) values are blank-padded; trailing blanks do not count in a non-Unicode LIKE
                If a.T IsNot Nothing AndAlso a.T.Name = "char" Then left = "rtrim(" & left & ", ' ')"
                Dim sql = "(" & left & If(e.Negated, " NOT", "") & " LIKE " & b.Sql
                If e.Third IsNot Nothing Then sql &= " ESCAPE " & EmitExpr(e.Third, sc).Sql
                Return New Typed With {.Sql = sql & ")"}
            Case ExprKind.InList
                Dim a = EmitExpr(e.Left, sc)
                Dim list As New List(Of String)
                Dim coll = True
                For Each x In e.Args
                    Dim b = EmitExpr(x, sc)
                    Dim l2 = a, r2 = b
                    Dim c As Boolean
                    CoerceCompare(l2, r2, c)
                    If Not c Then coll = False
                    list.Add(r2.Sql)
                Next
                Dim left = a.Sql
                If coll AndAlso Not IsNumType(a.T) AndAlso Not IsDateType(a.T) Then left &= " COLLATE TSQLCI"
                If IsDateType(a.T) OrElse IsNumType(a.T) Then
                    ' the list side was converted
                Else
                    ' a text or unknown left side against numbers: convert the left side
                    Dim anyNum = False
                    For Each x In e.Args
                        If x.Kind = ExprKind.Lit AndAlso x.Value IsNot Nothing AndAlso Not TypeOf x.Value Is String Then anyNum = True
                    Next
                    If anyNum AndAlso a.T IsNot Nothing Then left = "tsql_fn('num', " & a.Sql & ")"
                End If
                Return New Typed With {.Sql = "(" & left & If(e.Negated, " NOT", "") & " IN (" & String.Join(", ", list) & "))"}
            Case ExprKind.InSub
                Dim a = EmitExpr(e.Left, sc)
                Dim inner = TranslateSelect(e.Query, sc, False)
                If inner.Cols.Count <> 1 Then Throw New TsqlError(116, 16, 1, "Only one expression can be specified in the select list when the subquery is not introduced with EXISTS.") With {.AbortsBatch = True}
                Dim left = a.Sql
                If IsTextType(a.T) OrElse a.T Is Nothing Then left &= " COLLATE TSQLCI"
                Return New Typed With {.Sql = "(" & left & If(e.Negated, " NOT", "") & " IN (" & inner.Sql & "))"}
            Case ExprKind.Between
                Dim a = EmitExpr(e.Left, sc)
                Dim lo = EmitExpr(e.Right, sc)
                Dim hi = EmitExpr(e.Third, sc)
                Dim a1 = a, a2 = a
                Dim c1, c2 As Boolean
                CoerceCompare(a1, lo, c1)
                CoerceCompare(a2, hi, c2)
                Dim left = a1.Sql
                If c1 AndAlso c2 Then left &= " COLLATE TSQLCI"
                Return New Typed With {.Sql = "(" & left & If(e.Negated, " NOT", "") & " BETWEEN " & lo.Sql & " AND " & hi.Sql & ")"}
            Case ExprKind.IsNull
                Dim a = EmitExpr(e.Left, sc)
                Return New Typed With {.Sql = "(" & a.Sql & If(e.Negated, " IS NOT NULL)", " IS NULL)")}
            Case ExprKind.Exists
                Dim inner = TranslateSelect(e.Query, sc, False)
                Return New Typed With {.Sql = "(EXISTS (" & inner.Sql & "))"}
            Case ExprKind.SubQuery
                Dim inner = TranslateSelect(e.Query, sc, False)
                If inner.Cols.Count <> 1 Then Throw New TsqlError(116, 16, 1, "Only one expression can be specified in the select list when the subquery is not introduced with EXISTS.") With {.AbortsBatch = True}
                Return New Typed With {.Sql = "(" & inner.Sql & ")", .T = inner.Cols(0).Type}
            Case ExprKind.Cast
                Dim a = EmitExpr(e.Left, sc)
                Dim ct = e.CastType
                Dim style = "NULL"
                If e.Style IsNot Nothing AndAlso Not IsTextType(a.T) Then
                    style = EmitExpr(e.Style, sc).Sql
                ElseIf IsDateType(a.T) AndAlso IsTextType(ct) Then
                    style = "0"
                End If
                If (a.T IsNot Nothing AndAlso (a.T.Name = "decimal" OrElse a.T.Name = "numeric") AndAlso a.T.Scale > 0) AndAlso IsTextType(ct) Then
                    a = New Typed With {.Sql = "tsql_fn('dectext', " & a.Sql & ", " & a.T.Scale & ")", .T = TS("varchar", 40)}
                End If
                Return New Typed With {.Sql = "tsql_fn('cast', " & a.Sql & ", '" & ct.Name & "', " & ct.Length & ", " & ct.Precision & ", " & ct.Scale & ", " & style & ")", .T = ct}
            Case ExprKind.CaseE
                Dim sb As New StringBuilder("(CASE")
                Dim rt As TypeSpec = Nothing
                Dim opnd As Typed = Nothing
                If e.Left IsNot Nothing Then
                    opnd = EmitExpr(e.Left, sc)
                    sb.Append(" ").Append(opnd.Sql)
                    If IsTextType(opnd.T) Then sb.Append(" COLLATE TSQLCI")
                End If
                For i = 0 To e.Whens.Count - 1 Step 2
                    Dim w = EmitExpr(e.Whens(i), sc)
                    If opnd IsNot Nothing Then
                        Dim l2 = opnd
                        Dim c As Boolean
                        CoerceCompare(l2, w, c)
                    End If
                    Dim th = EmitExpr(e.Whens(i + 1), sc)
                    ' The CASE result type is taken from the first THEN (or ELSE) that has a type.
                    ' SQL Server uses the highest-precedence type among all branches, so CASE WHEN
                    ' x THEN 1 ELSE 2.5 END is int here but numeric in SQL Server.
                    If rt Is Nothing Then rt = th.T
                    sb.Append(" WHEN ").Append(w.Sql).Append(" THEN ").Append(th.Sql)
                Next
                If e.ElseE IsNot Nothing Then
                    Dim el = EmitExpr(e.ElseE, sc)
                    If rt Is Nothing Then rt = el.T
                    sb.Append(" ELSE ").Append(el.Sql)
                End If
                sb.Append(" END)")
                Return New Typed With {.Sql = sb.ToString(), .T = rt}
            Case ExprKind.Func
                Return EmitFunc(e, sc)
        End Select
        Throw New TsqlError(102, 15, 1, "Incorrect syntax.") With {.AbortsBatch = True}
    End Function

    ' Converts the non-datetime / non-number side of a comparison as SQL Server does.
    ' coll returns whether the text collation applies.
    Private Sub CoerceCompare(ByRef l As Typed, ByRef r As Typed, ByRef coll As Boolean)
        coll = False
        If IsDateType(l.T) AndAlso Not IsDateType(r.T) Then
            r = DateSide(r)
        ElseIf IsDateType(r.T) AndAlso Not IsDateType(l.T) Then
            l = DateSide(l)
        ElseIf IsNumType(l.T) AndAlso Not IsNumType(r.T) Then
            r = NumSide(r)
        ElseIf IsNumType(r.T) AndAlso Not IsNumType(l.T) Then
            l = NumSide(l)
        ElseIf Not IsNumType(l.T) AndAlso Not IsDateType(l.T) Then
            coll = True
        End If
    End Sub

    Private Function DateSide(x As Typed) As Typed
        If x.IsLit Then
            If x.LitValue Is Nothing Then Return x
            Dim ok As Boolean
            Dim d = ToDateTime(x.LitValue, ok)
            If ok AndAlso d.Year >= 1753 Then Return New Typed With {.Sql = SqlLit(Canon(d)), .T = TS("datetime"), .IsLit = True, .LitValue = Canon(d)}
        End If
        Return New Typed With {.Sql = "tsql_fn('dt', " & x.Sql & ")", .T = TS("datetime")}
    End Function

    Private Function NumSide(x As Typed) As Typed
        If x.T Is Nothing AndAlso Not x.IsLit Then Return New Typed With {.Sql = "tsql_fn('num', " & x.Sql & ")", .T = Nothing}
        If x.IsLit Then
            If x.LitValue Is Nothing OrElse Not TypeOf x.LitValue Is String Then Return x
            Dim o = TextToNumber(DirectCast(x.LitValue, String), False)
            If o IsNot Nothing Then Return New Typed With {.Sql = SqlLit(o), .T = LitType(o, False, SqlLit(o)), .IsLit = True, .LitValue = o}
        End If
        If IsDateType(x.T) Then Return x
        Return New Typed With {.Sql = "tsql_fn('num', " & x.Sql & ")", .T = TS("float")}
    End Function

    Private Function EmitBinary(e As Expr, sc As Scope) As Typed
        Dim op = e.Op
        If op = "AND" OrElse op = "OR" Then
            ' a chain of the same operator is emitted flat (deep nesting overflows SQLite's parser)
            Dim terms As New List(Of Expr)
            Dim stack As New Stack(Of Expr)
            stack.Push(e)
            While stack.Count > 0
                Dim x = stack.Pop()
                If x.Kind = ExprKind.Binary AndAlso x.Op = op Then
                    stack.Push(x.Right)
                    stack.Push(x.Left)
                Else
                    terms.Add(x)
                End If
            End While
            Return New Typed With {.Sql = "(" & String.Join(" " & op & " ", terms.Select(Function(x) EmitExpr(x, sc).Sql)) & ")"}
        End If
        If op = "+" AndAlso e.Left.Kind = ExprKind.Binary AndAlso e.Left.Op = "+" Then Return EmitPlusChain(e, sc)
        Dim a = EmitExpr(e.Left, sc)
        Dim b = EmitExpr(e.Right, sc)
        Return Combine(op, a, b)
    End Function

    ' a + b + c + ...: concatenations and additions of the same kind are emitted flat
    ' (deep nesting overflows SQLite's parser).
    Private Function EmitPlusChain(e As Expr, sc As Scope) As Typed
        Dim terms As New List(Of Expr)
        Dim x = e
        While x.Kind = ExprKind.Binary AndAlso x.Op = "+"
            terms.Add(x.Right)
            x = x.Left
        End While
        terms.Add(x)
        terms.Reverse()
        Dim acc = EmitExpr(terms(0), sc)
        acc.Chain = Nothing
        For i = 1 To terms.Count - 1
            Dim nx = EmitExpr(terms(i), sc)
            Dim r = Combine("+", acc, nx)
            If r.Chain IsNot Nothing AndAlso r.Chain = acc.Chain Then
                ' extend the flat chain: drop the closing paren of acc
                acc = New Typed With {.Sql = acc.Sql.Substring(0, acc.Sql.Length - 1) & " " & r.Chain & " " & nx.Sql & ")", .T = r.T, .Chain = r.Chain}
            Else
                acc = r
            End If
        Next
        Return acc
    End Function

    Private Function Combine(op As String, a As Typed, b As Typed) As Typed
        Select Case op
            Case "=", "<>", "<", ">", "<=", ">="
                Dim coll As Boolean
                CoerceCompare(a, b, coll)
                Return New Typed With {.Sql = "(" & a.Sql & " " & op & " " & b.Sql & If(coll, " COLLATE TSQLCI", "") & ")"}
            Case "+", "||"
                If (IsTextType(a.T) OrElse (a.IsLit AndAlso a.LitValue Is Nothing)) AndAlso (IsTextType(b.T) OrElse (b.IsLit AndAlso b.LitValue Is Nothing)) AndAlso (a.T IsNot Nothing OrElse b.T IsNot Nothing) Then
                    Dim uni = IsUnicodeType(a.T) OrElse IsUnicodeType(b.T)
                    Dim ln = If(a.T IsNot Nothing, Math.Max(a.T.Length, 0), 0) + If(b.T IsNot Nothing, Math.Max(b.T.Length, 0), 0)
                    If (a.T IsNot Nothing AndAlso a.T.Length < 0) OrElse (b.T IsNot Nothing AndAlso b.T.Length < 0) Then ln = -1
                    Return New Typed With {.Sql = "(" & a.Sql & " || " & b.Sql & ")", .T = TS(If(uni, "nvarchar", "varchar"), If(ln = 0, 8000, Math.Min(ln, 8000))), .Chain = "||"}
                End If
                If IsNumType(a.T) AndAlso IsNumType(b.T) Then
                    Return New Typed With {.Sql = "(" & a.Sql & " + " & b.Sql & ")", .T = ArithType(a.T, b.T), .Chain = "+"}
                End If
                If IsDateType(a.T) AndAlso IsNumType(b.T) Then
                    Return New Typed With {.Sql = "tsql_fn('dateadd', 'day', " & b.Sql & ", " & a.Sql & ")", .T = a.T}
                End If
                Dim rt As TypeSpec = Nothing
                If IsNumType(a.T) Then rt = If(IsNumType(b.T), ArithType(a.T, b.T), a.T)
                If rt Is Nothing AndAlso IsNumType(b.T) Then rt = b.T
                If rt Is Nothing AndAlso (IsTextType(a.T) OrElse IsTextType(b.T)) AndAlso Not (a.T Is Nothing OrElse b.T Is Nothing) Then rt = TS("varchar", 8000)
                Return New Typed With {.Sql = "tsql_fn('add', " & a.Sql & ", " & b.Sql & ")", .T = rt}
            Case "-", "*", "/", "%"
                If IsDateType(a.T) AndAlso op = "-" AndAlso IsNumType(b.T) Then
                    Return New Typed With {.Sql = "tsql_fn('dateadd', 'day', -(" & b.Sql & "), " & a.Sql & ")", .T = a.T}
                End If
                Dim l = If(IsTextType(a.T), NumSide(a), a)
                Dim r = If(IsTextType(b.T), NumSide(b), b)
                Dim rt = ArithType(If(IsNumType(a.T), a.T, Nothing), If(IsNumType(b.T), b.T, Nothing))
                ' Decimal division is done in floating point here and typed decimal(38, max(6,
                ' scale)). SQL Server divides decimals exactly and derives the result precision
                ' and scale from both operands.
                If op = "/" AndAlso rt IsNot Nothing AndAlso (rt.Name = "decimal" OrElse rt.Name = "numeric") Then
                    ' decimal division keeps a fractional part
                    Return New Typed With {.Sql = "(CAST(" & l.Sql & " AS FLOAT) / " & r.Sql & ")", .T = TS("decimal", 0, 38, Math.Max(6, rt.Scale))}
                End If
                Return New Typed With {.Sql = "(" & l.Sql & " " & op & " " & r.Sql & ")", .T = rt}
            Case "&", "|"
                Return New Typed With {.Sql = "(" & a.Sql & " " & op & " " & b.Sql & ")", .T = ArithType(a.T, b.T)}
            Case "^"
                Return New Typed With {.Sql = "((" & a.Sql & " | " & b.Sql & ") - (" & a.Sql & " & " & b.Sql & "))", .T = ArithType(a.T, b.T)}
        End Select
        Throw New TsqlError(102, 15, 1, "Incorrect syntax near '" & op & "'.") With {.AbortsBatch = True}
    End Function

    Private Function Fn(name As String, args As IEnumerable(Of String)) As String
        Dim all As New List(Of String) From {"'" & name & "'"}
        all.AddRange(args)
        Return "tsql_fn(" & String.Join(", ", all) & ")"
    End Function

    Private Function EmitFunc(e As Expr, sc As Scope) As Typed
        Dim name = e.Name
        If name = "__DEFAULT__" Then Throw New TsqlError(102, 15, 1, "Incorrect syntax near the keyword 'DEFAULT'.") With {.AbortsBatch = True}
        Dim args As New List(Of Typed)
        If Not e.CountStar Then
            For Each x In e.Args
                args.Add(EmitExpr(x, sc))
            Next
        End If
        Dim sqls = args.Select(Function(x) x.Sql).ToList()
        Dim dist = If(e.Distinct, "DISTINCT ", "")
        Select Case name
            Case "COUNT", "COUNT_BIG"
                Dim t = TS(If(name = "COUNT", "int", "bigint"))
                If e.CountStar Then Return New Typed With {.Sql = "count(*)", .T = t}
                NeedArgs(e, 1, 1)
                Return New Typed With {.Sql = "count(" & dist & sqls(0) & ")", .T = t}
            Case "SUM"
                NeedArgs(e, 1, 1)
                Dim at = args(0).T
                Dim rt As TypeSpec
                If at Is Nothing Then
                    rt = Nothing
                ElseIf IsIntType(at) Then
                    rt = TS(If(at.Name = "bigint", "bigint", "int"))
                ElseIf at.Name = "decimal" OrElse at.Name = "numeric" Then
                    rt = TS("decimal", 0, 38, at.Scale)
                Else
                    rt = TS("float")
                End If
                Return New Typed With {.Sql = "sum(" & dist & sqls(0) & ")", .T = rt}
            Case "AVG"
                NeedArgs(e, 1, 1)
                Dim at = args(0).T
                If IsIntType(at) Then Return New Typed With {.Sql = "tsql_fn('avgint', avg(" & dist & sqls(0) & "))", .T = TS(If(at.Name = "bigint", "bigint", "int"))}
                If at IsNot Nothing AndAlso (at.Name = "decimal" OrElse at.Name = "numeric") Then Return New Typed With {.Sql = "avg(" & dist & sqls(0) & ")", .T = TS("decimal", 0, 38, Math.Max(6, at.Scale))}
                Return New Typed With {.Sql = "avg(" & dist & sqls(0) & ")", .T = TS("float")}
            Case "MIN", "MAX"
                NeedArgs(e, 1, 1)
                Dim a = sqls(0)
                If IsTextType(args(0).T) AndAlso args(0).SrcCol Is Nothing Then a &= " COLLATE TSQLCI"
                Return New Typed With {.Sql = name.ToLowerInvariant() & "(" & dist & a & ")", .T = args(0).T}
            Case "GETDATE", "SYSDATETIME", "CURRENT_TIMESTAMP"
                ' SYSDATETIME is typed datetime here, while SQL Server returns datetime2(7).
                Return New Typed With {.Sql = "tsql_fn('getdate')", .T = TS("datetime")}
            Case "GETUTCDATE", "SYSUTCDATETIME"
                Return New Typed With {.Sql = "tsql_fn('getutcdate')", .T = TS("datetime")}
            Case "YEAR", "MONTH", "DAY"
                NeedArgs(e, 1, 1)
                Return New Typed With {.Sql = Fn(name.ToLowerInvariant(), sqls), .T = TS("int")}
            Case "DATEPART"
                NeedArgs(e, 2, 2)
                Return New Typed With {.Sql = Fn("datepart", sqls), .T = TS("int")}
            Case "DATEADD"
                NeedArgs(e, 3, 3)
                ' DATEADD is always typed datetime in this stub, while SQL Server returns the type
                ' of its date argument, so a date input stays date there.
                Return New Typed With {.Sql = Fn("dateadd", sqls), .T = TS("datetime")}
            Case "DATEDIFF"
                NeedArgs(e, 3, 3)
                Return New Typed With {.Sql = Fn("datediff", sqls), .T = TS("int")}
            Case "SUBSTRING"
                NeedArgs(e, 3, 3)
                Return New Typed With {.Sql = "substr(" & sqls(0) & ", " & sqls(1) & ", " & sqls(2) & ")", .T = TextResult(args(0).T)}
            Case "LEFT", "RIGHT"
                NeedArgs(e, 2, 2)
                Return New Typed With {.Sql = Fn(name.ToLowerInvariant(), sqls), .T = TextResult(args(0).T)}
            Case "LEN"
                NeedArgs(e, 1, 1)
                Return New Typed With {.Sql = Fn("len", sqls), .T = TS("int")}
            Case "DATALENGTH"
                NeedArgs(e, 1, 1)
                ' DATALENGTH maps to SQLite length(), which counts characters for text values. SQL
                ' Server counts bytes, so N'abc' gives 3 here and 6 in SQL Server.
                Return New Typed With {.Sql = "length(" & sqls(0) & ")", .T = TS("int")}
            Case "LTRIM", "RTRIM", "TRIM"
                NeedArgs(e, 1, 1)
                Return New Typed With {.Sql = name.ToLowerInvariant() & "(" & sqls(0) & ", ' ')", .T = TextResult(args(0).T)}
            Case "UPPER", "LOWER"
                NeedArgs(e, 1, 1)
                Return New Typed With {.Sql = Fn(name.ToLowerInvariant(), sqls), .T = TextResult(args(0).T)}
            Case "ISNULL"
                NeedArgs(e, 2, 2)
                Dim a = args(0), b = args(1)
                If IsDateType(a.T) AndAlso Not IsDateType(b.T) Then b = DateSide(b)
                If IsNumType(a.T) AndAlso IsTextType(b.T) Then b = NumSide(b)
                Return New Typed With {.Sql = "ifnull(" & a.Sql & ", " & b.Sql & ")", .T = If(a.T, b.T)}
            Case "COALESCE"
                ' COALESCE takes the type of the first argument that has one. SQL Server uses the
                ' highest-precedence type among all of its arguments.
                NeedArgs(e, 2, 100)
                Dim rt As TypeSpec = Nothing
                For Each a In args
                    If rt Is Nothing Then rt = a.T
                Next
                Return New Typed With {.Sql = "coalesce(" & String.Join(", ", sqls) & ")", .T = rt}
            Case "NULLIF"
                NeedArgs(e, 2, 2)
                Return New Typed With {.Sql = "nullif(" & sqls(0) & ", " & sqls(1) & ")", .T = args(0).T}
            Case "REPLACE"
                NeedArgs(e, 3, 3)
                Return New Typed With {.Sql = Fn("replace", sqls), .T = TS(If(IsUnicodeType(args(0).T), "nvarchar", "varchar"), 8000)}
            Case "CHARINDEX"
                NeedArgs(e, 2, 3)
                Return New Typed With {.Sql = Fn("charindex", sqls), .T = TS("int")}
            Case "REPLICATE"
                NeedArgs(e, 2, 2)
                Return New Typed With {.Sql = Fn("replicate", sqls), .T = TS("varchar", 8000)}
            Case "SPACE"
                NeedArgs(e, 1, 1)
                Return New Typed With {.Sql = Fn("space", sqls), .T = TS("varchar", 8000)}
            Case "STR"
                NeedArgs(e, 1, 3)
                Return New Typed With {.Sql = Fn("str", sqls), .T = TS("varchar", 10)}
            Case "CONCAT"
                NeedArgs(e, 2, 254)
                ' CONCAT is always typed varchar(8000) here, while SQL Server returns nvarchar
                ' when any argument is Unicode.
                Return New Typed With {.Sql = "(" & String.Join(" || ", sqls.Select(Function(x) "ifnull(" & x & ", '')")) & ")", .T = TS("varchar", 8000)}
            Case "ABS"
                NeedArgs(e, 1, 1)
                Return New Typed With {.Sql = "abs(" & sqls(0) & ")", .T = args(0).T}
            Case "ROUND"
                NeedArgs(e, 2, 3)
                ' A third ROUND argument passes NeedArgs but is dropped from the SQL. ROUND(x, n,
                ' 1) therefore rounds here, whereas SQL Server truncates when that argument is
                ' nonzero.
                Return New Typed With {.Sql = "round(" & sqls(0) & ", " & sqls(1) & ")", .T = args(0).T}
            Case "FLOOR", "CEILING"
                NeedArgs(e, 1, 1)
                Return New Typed With {.Sql = Fn(name.ToLowerInvariant(), sqls), .T = args(0).T}
            Case "ISNUMERIC", "ISDATE"
                NeedArgs(e, 1, 1)
                Return New Typed With {.Sql = Fn(name.ToLowerInvariant(), sqls), .T = TS("int")}
            Case "NEWID"
                ' NEWID is typed nvarchar(36) here, while SQL Server returns uniqueidentifier.
                Return New Typed With {.Sql = Fn("newid", sqls), .T = TS("nvarchar", 36)}
            Case "@@IDENTITY", "SCOPE_IDENTITY", "IDENT_CURRENT"
                ' All three names read SQLite's last_insert_rowid(), and the table argument of
                ' IDENT_CURRENT is ignored. SQL Server tracks the last identity per session, per
                ' scope and per table respectively.
                Return New Typed With {.Sql = "last_insert_rowid()", .T = TS("decimal", 0, 38, 0)}
            Case "@@ROWCOUNT"
                ' SQLite changes() counts only rows changed by the last INSERT, UPDATE or DELETE.
                ' SQL Server's @@ROWCOUNT is also set by SELECT.
                Return New Typed With {.Sql = "changes()", .T = TS("int")}
            Case "@@ERROR", "@@TRANCOUNT"
                ' Both return a fixed 0 here. SQL Server reports the last statement's error number
                ' and the number of open transactions.
                Return New Typed With {.Sql = "0", .T = TS("int")}
            Case "@@VERSION"
                Return New Typed With {.Sql = "'Microsoft SQL Server (stand-in on SQLite ' || sqlite_version() || ')'", .T = TS("nvarchar", 300)}
            Case "@@SERVERNAME"
                ' This is a fixed 'localhost'; SQL Server returns the actual server name.
                Return New Typed With {.Sql = "'localhost'", .T = TS("nvarchar", 128)}
            Case "DB_NAME"
                ' Any argument is ignored and Db.Name is returned. In SQL Server, DB_NAME(id)
                ' returns the name of that database.
                Return New Typed With {.Sql = SqlLit(Db.Name), .T = TS("nvarchar", 128)}
            Case "SUSER_SNAME", "SUSER_NAME", "USER_NAME", "CURRENT_USER", "SYSTEM_USER"
                ' This is always 'sa' here; SQL Server returns the current login or user name.
                Return New Typed With {.Sql = "'sa'", .T = TS("nvarchar", 128)}
            Case "HOST_NAME", "APP_NAME"
                ' Both give an empty string here, while SQL Server returns the session's
                ' workstation name and application name.
                Return New Typed With {.Sql = "''", .T = TS("nvarchar", 128)}
        End Select
        Throw New TsqlError(195, 15, 10, "'" & name & "' is not a recognized built-in function name.") With {.AbortsBatch = True}
    End Function

    Private Shared Function TextResult(t As TypeSpec) As TypeSpec
        If IsTextType(t) Then
            If t.Name = "text" Then Return TS("varchar", -1)
            If t.Name = "ntext" Then Return TS("nvarchar", -1)
            If t.Name = "char" Then Return TS("varchar", t.Length)
            If t.Name = "nchar" Then Return TS("nvarchar", t.Length)
            Return t
        End If
        Return TS("varchar", 8000)
    End Function

    Private Shared Sub NeedArgs(e As Expr, min As Integer, max As Integer)
        If e.Args.Count < min OrElse e.Args.Count > max Then
            Throw New TsqlError(174, 15, 1, "The " & e.Name.ToLowerInvariant() & " function requires " & min & " argument(s).") With {.AbortsBatch = True}
        End If
    End Sub

    ' ------------------------------------------------------------------ INSERT / UPDATE / DELETE
    ' The value converted to a column's type; datetime and decimal sources become text the way
    ' SQL Server writes them (style 0 'Dec 14 2026  9:05PM', decimals with their scale).
    Public Shared Function ConvTo(t As Typed, target As TypeSpec) As String
        Dim sql = t.Sql
        If IsTextType(target) AndAlso t.T IsNot Nothing Then
            If IsDateType(t.T) Then
                sql = "tsql_fn('cast', " & sql & ", 'varchar', 30, 0, 0, 0)"
            ElseIf (t.T.Name = "decimal" OrElse t.T.Name = "numeric") AndAlso t.T.Scale > 0 Then
                sql = "tsql_fn('dectext', " & sql & ", " & t.T.Scale & ")"
            End If
        End If
        Return Database.ConvCall(sql, target)
    End Function

    Public Function DefaultValueSql(c As ColumnDef) As String
        If c.DefaultExpr Is Nothing Then Return "NULL"
        Dim ps As New Parser(c.DefaultExpr)
        Dim ex = ps.ParseExpr()
        Dim t = EmitExpr(ex, New Scope())
        Return Database.ConvCall(t.Sql, c.Type)
    End Function

    Public Function TranslateInsert(s As InsertStmt, identityInsert As Boolean) As String
        Dim td = TableOf(s.Table)
        Dim cols As New List(Of ColumnDef)
        Dim rowid = td.RowidIdentity()
        If s.Columns IsNot Nothing Then
            For Each n In s.Columns
                Dim c = td.Col(n)
                If c Is Nothing Then Throw InvalidColumn(n)
                If cols.Contains(c) Then Throw New TsqlError(264, 16, 1, "The column name '" & c.Name & "' is specified more than once in the SET clause or column list of an INSERT. A column cannot be assigned more than one value in the same clause. Modify the clause to make sure that a column is updated only once. If the SET clause updates columns of a view, the column name '" & c.Name & "' may appear twice in the view definition.") With {.AbortsBatch = True}
                If c.Identity AndAlso Not identityInsert Then
                    Throw New TsqlError(544, 16, 1, "Cannot insert explicit value for identity column in table '" & td.Name & "' when IDENTITY_INSERT is set to OFF.")
                End If
                cols.Add(c)
            Next
        ElseIf Not s.DefaultValues Then
            For Each c In td.Columns
                If c.Identity AndAlso Not identityInsert Then Continue For
                cols.Add(c)
            Next
        End If
        ' columns filled by defaults / identity
        Dim extraCols As New List(Of ColumnDef)
        Dim extraSql As New List(Of String)
        For Each c In td.Columns
            If cols.Contains(c) Then Continue For
            If c.Identity Then
                If c Is rowid Then Continue For
                extraCols.Add(c)
                ' The next identity value is computed as max(column) + increment, or the seed when
                ' the table is empty (seed 1, increment 1: coalesce(max, 0) + 1). As a result,
                ' values freed by deleting the highest rows are reused, while SQL Server's
                ' identity counter keeps advancing.
                extraSql.Add("(SELECT coalesce(max(" & Database.Q(c.Name) & "), " & (c.IdentSeed - c.IdentIncr) & ") + " & c.IdentIncr & " FROM " & Database.Q(td.Name) & ")")
            ElseIf c.DefaultExpr IsNot Nothing Then
                extraCols.Add(c)
                extraSql.Add(DefaultValueSql(c))
            End If
        Next
        Dim allCols As New List(Of String)
        For Each c In cols
            allCols.Add(Database.Q(c.Name))
        Next
        For Each c In extraCols
            allCols.Add(Database.Q(c.Name))
        Next
        Dim sb As New StringBuilder("INSERT INTO " & Database.Q(td.Name))
        If allCols.Count = 0 Then
            sb.Append(" DEFAULT VALUES")
            Return sb.ToString()
        End If
        sb.Append(" (").Append(String.Join(", ", allCols)).Append(")")
        If s.DefaultValues Then
            sb.Append(" VALUES (").Append(String.Join(", ", extraSql)).Append(")")
            Return sb.ToString()
        End If
        Dim sc As New Scope()
        If s.Query Is Nothing Then
            sb.Append(" VALUES ")
            For ri = 0 To s.Rows.Count - 1
                Dim row = s.Rows(ri)
                If row.Count <> cols.Count Then
                    If s.Columns Is Nothing Then Throw New TsqlError(213, 16, 1, "Column name or number of supplied values does not match table definition.") With {.AbortsBatch = True}
                    If row.Count < cols.Count Then Throw New TsqlError(109, 15, 1, "There are more columns in the INSERT statement than values specified in the VALUES clause. The number of values in the VALUES clause must match the number of columns specified in the INSERT statement.") With {.AbortsBatch = True}
                    Throw New TsqlError(110, 15, 1, "There are fewer columns in the INSERT statement than values specified in the VALUES clause. The number of values in the VALUES clause must match the number of columns specified in the INSERT statement.") With {.AbortsBatch = True}
                End If
                If ri > 0 Then sb.Append(", ")
                sb.Append("(")
                For i = 0 To row.Count - 1
                    If i > 0 Then sb.Append(", ")
                    If row(i).Kind = ExprKind.Func AndAlso row(i).Name = "__DEFAULT__" Then
                        sb.Append(DefaultValueSql(cols(i)))
                    Else
                        sb.Append(ConvTo(EmitExpr(row(i), sc), cols(i).Type))
                    End If
                Next
                For Each x In extraSql
                    sb.Append(", ").Append(x)
                Next
                sb.Append(")")
            Next
        Else
            Dim inner = TranslateSelect(s.Query, Nothing, True)
            If inner.Cols.Count <> cols.Count Then
                If s.Columns Is Nothing Then Throw New TsqlError(213, 16, 1, "Column name or number of supplied values does not match table definition.") With {.AbortsBatch = True}
                If inner.Cols.Count < cols.Count Then Throw New TsqlError(120, 15, 1, "The select list for the INSERT statement contains fewer items than the insert list. The number of SELECT values must match the number of INSERT columns.") With {.AbortsBatch = True}
                Throw New TsqlError(121, 15, 1, "The select list for the INSERT statement contains more items than the insert list. The number of SELECT values must match the number of INSERT columns.") With {.AbortsBatch = True}
            End If
            sb.Append(" SELECT ")
            For i = 0 To cols.Count - 1
                If i > 0 Then sb.Append(", ")
                sb.Append(ConvTo(New Typed With {.Sql = """__q"".""c" & i & """", .T = inner.Cols(i).Type}, cols(i).Type))
            Next
            For Each x In extraSql
                sb.Append(", ").Append(x)
            Next
            sb.Append(" FROM (").Append(inner.Sql).Append(") AS ""__q""")
        End If
        Return sb.ToString()
    End Function

    ' Finds the FROM item an UPDATE/DELETE target names (by alias or table name).
    Private Function TargetInFrom(target As List(Of String), from As List(Of TableRef)) As TableRef
        Dim nm = target(target.Count - 1)
        For Each tr In from
            If tr.AliasName IsNot Nothing AndAlso target.Count = 1 AndAlso String.Equals(tr.AliasName, nm, StringComparison.OrdinalIgnoreCase) Then Return tr
        Next
        For Each tr In from
            If tr.Parts IsNot Nothing AndAlso tr.AliasName Is Nothing AndAlso String.Equals(tr.TableName, nm, StringComparison.OrdinalIgnoreCase) Then Return tr
        Next
        Return Nothing
    End Function

    Public Function TranslateUpdate(s As UpdateStmt, ByRef td As TableDef) As String
        Dim sc As New Scope()
        Dim targetName As String
        Dim rest As New List(Of TableRef)(s.From)
        Dim tref = TargetInFrom(s.Target, s.From)
        If tref IsNot Nothing Then
            If tref.Parts Is Nothing Then Throw InvalidObject(String.Join(".", s.Target))
            td = TableOf(tref.Parts)
            targetName = If(tref.AliasName, td.Name)
            rest.Remove(tref)
            If rest.Count > 0 AndAlso rest(0).JoinType IsNot Nothing Then Throw New TsqlError(102, 15, 1, "Incorrect syntax near 'JOIN'.") With {.AbortsBatch = True}
        Else
            td = TableOf(s.Target)
            targetName = td.Name
        End If
        Dim tsrc As New Source With {.Name = targetName, .Ref = Database.Q(targetName), .Table = td}
        sc.Sources.Add(tsrc)
        Dim fromSql As New StringBuilder
        If rest.Count > 0 Then AddTableSources(rest, sc, fromSql)
        Dim sb As New StringBuilder("UPDATE " & Database.Q(td.Name))
        If Not String.Equals(targetName, td.Name, StringComparison.OrdinalIgnoreCase) Then sb.Append(" AS ").Append(Database.Q(targetName))
        sb.Append(" SET ")
        Dim seen As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        For i = 0 To s.Sets.Count - 1
            Dim parts = s.Sets(i).Key
            Dim cname = parts(parts.Count - 1)
            If parts.Count > 1 AndAlso Not String.Equals(parts(parts.Count - 2), targetName, StringComparison.OrdinalIgnoreCase) AndAlso Not String.Equals(parts(parts.Count - 2), td.Name, StringComparison.OrdinalIgnoreCase) Then
                Throw New TsqlError(4104, 16, 1, "The multi-part identifier """ & String.Join(".", parts) & """ could not be bound.") With {.AbortsBatch = True}
            End If
            Dim c = td.Col(cname)
            If c Is Nothing Then Throw InvalidColumn(cname)
            If Not seen.Add(c.Name) Then Throw New TsqlError(264, 16, 1, "The column name '" & c.Name & "' is specified more than once in the SET clause or column list of an INSERT. A column cannot be assigned more than one value in the same clause. Modify the clause to make sure that a column is updated only once. If the SET clause updates columns of a view, the column name '" & c.Name & "' may appear twice in the view definition.") With {.AbortsBatch = True}
            If c.Identity Then Throw New TsqlError(8102, 16, 1, "Cannot update identity column '" & c.Name & "'.")
            If i > 0 Then sb.Append(", ")
            Dim v As String
            Dim ve = s.Sets(i).Value
            If ve.Kind = ExprKind.Func AndAlso ve.Name = "__DEFAULT__" Then
                v = DefaultValueSql(c)
            Else
                v = ConvTo(EmitExpr(ve, sc), c.Type)
            End If
            sb.Append(Database.Q(c.Name)).Append(" = ").Append(v)
        Next
        If rest.Count > 0 Then sb.Append(" FROM ").Append(fromSql.ToString())
        If s.Where IsNot Nothing Then sb.Append(" WHERE ").Append(EmitExpr(s.Where, sc).Sql)
        Return sb.ToString()
    End Function

    Public Function TranslateDelete(s As DeleteStmt, ByRef td As TableDef) As String
        If s.From.Count = 0 Then
            td = TableOf(s.Target)
            Dim sc As New Scope()
            sc.Sources.Add(New Source With {.Name = td.Name, .Ref = Database.Q(td.Name), .Table = td})
            Dim sql = "DELETE FROM " & Database.Q(td.Name)
            If s.Where IsNot Nothing Then sql &= " WHERE " & EmitExpr(s.Where, sc).Sql
            Return sql
        End If
        ' DELETE t FROM t, u WHERE ...: delete the target rows the joined select finds
        Dim tref = TargetInFrom(s.Target, s.From)
        Dim sc2 As New Scope()
        Dim fromSql As New StringBuilder
        Dim from As New List(Of TableRef)(s.From)
        If tref Is Nothing Then
            Dim tdx = TableOf(s.Target)
            tref = New TableRef With {.Parts = New List(Of String) From {tdx.Name}}
            from.Insert(0, tref)
        End If
        If tref.Parts Is Nothing Then Throw InvalidObject(String.Join(".", s.Target))
        AddTableSources(from, sc2, fromSql)
        td = TableOf(tref.Parts)
        Dim refName = If(tref.AliasName, td.Name)
        Dim w = If(s.Where IsNot Nothing, " WHERE " & EmitExpr(s.Where, sc2).Sql, "")
        Dim keyCols As New List(Of String)
        If Database.HasRowid(td) Then
            keyCols.Add("rowid")
        Else
            For Each k In td.PkColumns
                keyCols.Add(Database.Q(k))
            Next
        End If
        Dim outer = "(" & String.Join(", ", keyCols) & ")"
        Dim inner = String.Join(", ", keyCols.Select(Function(k) Database.Q(refName) & "." & k))
        Return "DELETE FROM " & Database.Q(td.Name) & " WHERE " & outer & " IN (SELECT " & inner & " FROM " & fromSql.ToString() & w & ")"
    End Function
End Class
