' SQL Server stand-in, written for the ZenneLin project: one client session. Runs the statements of a
' batch (or of sp_executesql) against the catalog's SQLite file and writes the TDS answer: result sets,
' row counts, SQL Server's errors. DDL changes the catalog's table definitions and rebuilds the SQLite
' tables where SQL Server would change the stored table.
Option Strict On
Option Infer On

Imports System.Globalization
Imports System.Text
Imports Mono.Data.Sqlite

Public Class Session
    Public Db As Database
    Public ReadOnly LoginDatabase As Database
    Public ReadOnly User As String
    Public FmtOnly As Boolean
    Public NoBrowse As Boolean
    Public NoCount As Boolean
    Public DateFmt As String = "mdy"
    Public IdentityInsertTable As String
    Public Errors As List(Of TsqlError)
    Private Shared ReadOnly Rnd As New Random()

    Public Const CMD_SELECT As Integer = &HC1
    Public Const CMD_INSERT As Integer = &HC3
    Public Const CMD_DELETE As Integer = &HC4
    Public Const CMD_UPDATE As Integer = &HC5

    Public Sub New(db As Database, user As String)
        Me.Db = db
        LoginDatabase = db
        Me.User = user
    End Sub

    ' A local transaction holds its database's lock from begin to commit or rollback, so other sessions
    ' wait for it as they would for SQL Server's locks; its work is a SQLite savepoint.
    Private transactionDb As Database
    Private Shared lastTransactionId As Long
    Public TransactionId As Long

    Public Sub BeginTransaction()
        Threading.Monitor.Enter(Db.Lock)
        transactionDb = Db
        TransactionId = Threading.Interlocked.Increment(lastTransactionId)
        Db.Exec("SAVEPOINT tran")
    End Sub

    Public Sub EndTransaction(commit As Boolean)
        If transactionDb Is Nothing Then Return
        If Not commit Then transactionDb.Exec("ROLLBACK TO tran")
        transactionDb.Exec("RELEASE tran")
        Threading.Monitor.Exit(transactionDb.Lock)
        transactionDb = Nothing
        TransactionId = 0
    End Sub

    Public Sub Reset()
        EndTransaction(False)
        Db = LoginDatabase
        FmtOnly = False
        NoBrowse = False
        NoCount = False
        DateFmt = "mdy"
        IdentityInsertTable = Nothing
    End Sub

    ' Runs a batch and returns its errors (used for the schema files).
    Public Function ExecuteSilently(sql As String) As List(Of TsqlError)
        Errors = New List(Of TsqlError)
        ExecuteBatch(sql, Nothing, Nothing, New TdsWriter(), False)
        Dim r = Errors
        Errors = Nothing
        Return r
    End Function

    Public Sub ExecuteBatch(sql As String, params As Dictionary(Of String, Object), ptypes As Dictionary(Of String, TypeSpec), w As TdsWriter, inProc As Boolean)
        Dim tok = If(inProc, &HFF, &HFD)
        Values.DateFormat = DateFmt
        Values.BatchNow = DateTime.Now
        Dim stmts As List(Of Stmt)
        Try
            stmts = Parser.ParseBatch(sql)
        Catch e As TsqlError
            Report(e, w, tok)
            Return
        End Try
        For Each st In stmts
            Try
                ' each statement's answer is built apart, so a failure leaves no partial tokens
                Dim sw As New TdsWriter
                ' Each statement holds the lock of the whole catalog while it runs, so statements
                ' from different sessions on one database never overlap, whereas the real server
                ' runs them concurrently and blocks only on the rows, pages or tables they lock.
                SyncLock Db.Lock
                    Values.FuncErr = Nothing
                    ExecStmt(st, params, ptypes, sw, tok)
                End SyncLock
                w.Append(sw)
            Catch e As TsqlError
                Report(e, w, tok)
                If e.AbortsBatch Then Exit For
            Catch ex As Exception
                Report(New TsqlError(50000, 16, 1, ex.Message.Replace(vbCr, " ").Replace(vbLf, " ")), w, tok)
                Console.Error.WriteLine("internal error: " & ex.ToString())
            End Try
        Next
    End Sub

    Private Sub Report(e As TsqlError, w As TdsWriter, tok As Integer)
        If Errors IsNot Nothing Then Errors.Add(e)
        If Verbose Then Console.Error.WriteLine("  error " & e.Number & ": " & e.Message)
        w.ErrorTok(e)
        w.Done(tok, TdsWriter.DONE_ERROR Or TdsWriter.DONE_MORE, 0, 0)
    End Sub

    Private Sub ExecStmt(st As Stmt, params As Dictionary(Of String, Object), ptypes As Dictionary(Of String, TypeSpec), w As TdsWriter, tok As Integer)
        If TypeOf st Is SelectStmt Then
            ExecSelect(DirectCast(st, SelectStmt), params, ptypes, w, tok)
        ElseIf TypeOf st Is InsertStmt OrElse TypeOf st Is UpdateStmt OrElse TypeOf st Is DeleteStmt OrElse TypeOf st Is TruncateStmt Then
            ExecDml(st, params, ptypes, w, tok)
        ElseIf TypeOf st Is SetStmt Then
            ExecSet(DirectCast(st, SetStmt))
            w.Done(tok, TdsWriter.DONE_MORE, 0, 0)
        ElseIf TypeOf st Is NoopStmt Then
            w.Done(tok, TdsWriter.DONE_MORE, 0, 0)
        Else
            If Not FmtOnly Then ExecDdl(st)
            w.Done(tok, TdsWriter.DONE_MORE, 0, 0)
        End If
    End Sub

    ' ------------------------------------------------------------------ parameters
    Private Sub CheckParams(used As HashSet(Of String), params As Dictionary(Of String, Object), ptypes As Dictionary(Of String, TypeSpec))
        For Each u In used
            If params IsNot Nothing AndAlso params.ContainsKey(u) Then Continue For
            If ptypes IsNot Nothing AndAlso ptypes.ContainsKey("@" & u) Then
                Dim decl = String.Join(",", ptypes.Select(Function(kv) kv.Key & " " & kv.Value.ToString()))
                Throw New TsqlError(8178, 16, 1, "The parameterized query '(" & decl & ")' expects the parameter '@" & u & "', which was not supplied.") With {.AbortsBatch = True}
            End If
            Throw New TsqlError(137, 15, 2, "Must declare the scalar variable ""@" & u & """.") With {.AbortsBatch = True}
        Next
    End Sub

    Public Shared Verbose As Boolean

    Private Function NewCommand(sql As String, used As HashSet(Of String), params As Dictionary(Of String, Object)) As SqliteCommand
        If Verbose Then Console.Error.WriteLine("  sqlite: " & sql)
        Dim cmd = Db.Conn.CreateCommand()
        cmd.CommandText = sql
        If used IsNot Nothing Then
            For Each u In used
                Dim v = params(u)
                cmd.Parameters.AddWithValue("@" & u.ToLowerInvariant(), If(v, DBNull.Value))
            Next
        End If
        Return cmd
    End Function

    ' ------------------------------------------------------------------ SELECT
    Private Sub ExecSelect(s As SelectStmt, params As Dictionary(Of String, Object), ptypes As Dictionary(Of String, TypeSpec), w As TdsWriter, tok As Integer)
        Dim tr As New Translator(Db, ptypes) With {.Browse = NoBrowse}
        Dim res = tr.TranslateSelect(s, Nothing, False)
        CheckParams(tr.UsedParams, params, ptypes)
        Dim rows As New List(Of Object())
        If Not FmtOnly Then
            Using cmd = NewCommand(res.Sql, tr.UsedParams, params)
                Try
                    Using r = cmd.ExecuteReader()
                        While r.Read()
                            Dim vals(res.Cols.Count - 1) As Object
                            For i = 0 To res.Cols.Count - 1
                                Dim v = r.GetValue(i)
                                vals(i) = If(TypeOf v Is DBNull, Nothing, v)
                            Next
                            rows.Add(vals)
                            If Values.FuncErr IsNot Nothing Then Exit While
                        End While
                    End Using
                Catch ex As SqliteException
                    If Values.FuncErr Is Nothing Then Throw MapSqlite(ex, Nothing, Nothing, Nothing, Nothing)
                End Try
            End Using
            If Values.FuncErr IsNot Nothing Then
                Dim fe = Values.FuncErr
                Values.FuncErr = Nothing
                ' When a function error is pending, the statement's collected rows are dropped
                ' along with its answer, so the client gets the error and no rows, while the real
                ' server has already streamed the rows read before the failing one.
                fe.AbortsBatch = True
                Throw fe
            End If
        End If
        Dim cols = FinishColumns(res.Cols, rows)
        w.ColMetadata(cols)
        If NoBrowse Then
            w.TabName(res.Tables)
            w.ColInfo(cols, res.Tables)
        End If
        For Each row In rows
            For i = 0 To cols.Count - 1
                row(i) = OutValue(row(i), cols(i).Type)
            Next
            w.Row(cols, row)
        Next
        If FmtOnly Then
            w.Done(tok, TdsWriter.DONE_MORE, CMD_SELECT, 0)
        Else
            w.Done(tok, TdsWriter.DONE_MORE Or If(NoCount, 0, TdsWriter.DONE_COUNT), CMD_SELECT, rows.Count)
        End If
    End Sub

    ' Gives every column a concrete type: unknown ones from their values; decimals wide enough.
    Private Function FinishColumns(cols As List(Of OutColumn), rows As List(Of Object())) As List(Of OutColumn)
        For i = 0 To cols.Count - 1
            Dim c = cols(i)
            ' Computed columns get their type from the values that came back, for example nvarchar
            ' as long as the longest string, or int when every value fits in an integer or the
            ' result is empty, whereas the real server fixes a result column's type from the
            ' expression alone, whatever the data.
            If c.Type Is Nothing Then
                Dim t As TypeSpec = Nothing
                Dim maxLen = 1
                Dim allInt = True, anyDbl = False, anyStr = False, anyDec = False, anyVal = False
                Dim maxScale = 0
                For Each r In rows
                    Dim v = r(i)
                    If v Is Nothing Then Continue For
                    anyVal = True
                    If TypeOf v Is Long Then
                        Dim l = DirectCast(v, Long)
                        If l < Integer.MinValue OrElse l > Integer.MaxValue Then t = New TypeSpec With {.Name = "bigint"}
                    ElseIf TypeOf v Is Double Then
                        anyDbl = True : allInt = False
                    ElseIf TypeOf v Is Decimal Then
                        anyDec = True : allInt = False
                        maxScale = Math.Max(maxScale, (Decimal.GetBits(DirectCast(v, Decimal))(3) >> 16) And &HFF)
                    Else
                        anyStr = True : allInt = False
                        maxLen = Math.Max(maxLen, Convert.ToString(v, CultureInfo.InvariantCulture).Length)
                    End If
                Next
                If anyStr Then
                    t = New TypeSpec With {.Name = "nvarchar", .Length = If(maxLen > 4000, -1, Math.Max(maxLen, 1))}
                ElseIf anyDbl Then
                    t = New TypeSpec With {.Name = "float"}
                ElseIf anyDec Then
                    t = New TypeSpec With {.Name = "decimal", .Precision = 38, .Scale = maxScale}
                ElseIf t Is Nothing Then
                    t = New TypeSpec With {.Name = "int"}
                End If
                c.Type = t
            ElseIf c.Type.Name = "decimal" OrElse c.Type.Name = "numeric" Then
                Dim p = c.Type.Precision, sc = c.Type.Scale
                For Each r In rows
                    Dim v = r(i)
                    If v Is Nothing Then Continue For
                    Dim d As Decimal
                    Try
                        d = Convert.ToDecimal(v, CultureInfo.InvariantCulture)
                    Catch
                        Continue For
                    End Try
                    Dim intDigits = Decimal.Truncate(Math.Abs(d)).ToString(CultureInfo.InvariantCulture).TrimStart("0"c).Length
                    If intDigits + sc > p Then p = Math.Min(38, intDigits + sc)
                Next
                If p <> c.Type.Precision Then
                    c.Type = c.Type.Clone()
                    c.Type.Precision = p
                End If
            ElseIf (IsTextType(c.Type) AndAlso c.Type.Length > 0 AndAlso c.Type.Length <= 4000) Then
                ' computed text longer than its nominal length goes out as nvarchar(max)
                For Each r In rows
                    Dim v = r(i)
                    If v Is Nothing Then Continue For
                    If Convert.ToString(v, CultureInfo.InvariantCulture).Length > c.Type.Length Then
                        c.Type = c.Type.Clone()
                        c.Type.Length = -1
                        Exit For
                    End If
                Next
            End If
        Next
        Return cols
    End Function

    ' Converts a value read from SQLite to the .NET type the TDS writer sends for the column type.
    Public Shared Function OutValue(v As Object, t As TypeSpec) As Object
        If v Is Nothing Then Return Nothing
        Try
            Select Case t.Name
                Case "int", "bigint", "smallint", "tinyint", "bit"
                    If TypeOf v Is Long Then Return v
                    If TypeOf v Is Double Then Return CLng(Math.Truncate(DirectCast(v, Double)))
                    If TypeOf v Is Decimal Then Return CLng(Decimal.Truncate(DirectCast(v, Decimal)))
                    Dim o = TextToNumber(CStr(v), False)
                    If o Is Nothing Then Return Nothing
                    Return CLng(Math.Truncate(Convert.ToDouble(o, CultureInfo.InvariantCulture)))
                Case "decimal", "numeric"
                    Dim d As Decimal
                    If TypeOf v Is Decimal Then
                        d = DirectCast(v, Decimal)
                    ElseIf TypeOf v Is Long Then
                        d = DirectCast(v, Long)
                    ElseIf TypeOf v Is Double Then
                        d = CDec(DirectCast(v, Double))
                    Else
                        If Not Decimal.TryParse(CStr(v), NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Return Nothing
                    End If
                    Return Math.Round(d, Math.Min(28, t.Scale), MidpointRounding.AwayFromZero)
                Case "float", "real"
                    If TypeOf v Is Double Then Return v
                    If TypeOf v Is String Then
                        Dim o = TextToNumber(CStr(v), False)
                        If o Is Nothing Then Return Nothing
                        Return Convert.ToDouble(o, CultureInfo.InvariantCulture)
                    End If
                    Return Convert.ToDouble(v, CultureInfo.InvariantCulture)
                Case "datetime", "smalldatetime", "date"
                    Dim ok As Boolean
                    Dim d = ToDateTime(v, ok)
                    If Not ok Then Return Nothing
                    Return d
                Case Else
                    If TypeOf v Is String Then Return v
                    If TypeOf v Is Byte() Then Return Encoding.UTF8.GetString(DirectCast(v, Byte()))
                    If TypeOf v Is Decimal Then Return DirectCast(v, Decimal).ToString(CultureInfo.InvariantCulture)
                    Return NumberText(v)
            End Select
        Catch
            ' Any value that cannot be converted to the column's type goes out as NULL here, where
            ' the real server raises a conversion error instead.
            Return Nothing
        End Try
    End Function

    ' ------------------------------------------------------------------ DML
    Private Sub ExecDml(st As Stmt, params As Dictionary(Of String, Object), ptypes As Dictionary(Of String, TypeSpec), w As TdsWriter, tok As Integer)
        Dim tr As New Translator(Db, ptypes)
        Dim td As TableDef = Nothing
        Dim sql As String
        Dim curCmd As Integer
        Dim op As String
        If TypeOf st Is InsertStmt Then
            Dim ins = DirectCast(st, InsertStmt)
            td = tr.TableOf(ins.Table)
            sql = tr.TranslateInsert(ins, IdentityInsertTable IsNot Nothing AndAlso String.Equals(IdentityInsertTable, td.Name, StringComparison.OrdinalIgnoreCase))
            curCmd = CMD_INSERT
            op = "INSERT"
        ElseIf TypeOf st Is UpdateStmt Then
            sql = tr.TranslateUpdate(DirectCast(st, UpdateStmt), td)
            curCmd = CMD_UPDATE
            op = "UPDATE"
        ElseIf TypeOf st Is DeleteStmt Then
            sql = tr.TranslateDelete(DirectCast(st, DeleteStmt), td)
            curCmd = CMD_DELETE
            op = "DELETE"
        Else
            Dim tst = DirectCast(st, TruncateStmt)
            td = Db.FindTable(tst.Table(tst.Table.Count - 1))
            If td Is Nothing Then Throw New TsqlError(4701, 16, 1, "Cannot find the object """ & String.Join(".", tst.Table) & """ because it does not exist or you do not have permissions.")
            If Not FmtOnly Then
                RunInSavepoint(Sub()
                                   Db.Exec("DELETE FROM " & Database.Q(td.Name))
                                   If Db.Scalar("SELECT count(*) FROM sqlite_master WHERE name = 'sqlite_sequence'").ToString() <> "0" Then
                                       Db.Exec("DELETE FROM sqlite_sequence WHERE name = '" & td.Name.Replace("'", "''") & "'")
                                   End If
                               End Sub, Nothing)
            End If
            w.Done(tok, TdsWriter.DONE_MORE, 0, 0)
            Return
        End If
        CheckParams(tr.UsedParams, params, ptypes)
        If FmtOnly Then
            w.Done(tok, TdsWriter.DONE_MORE, curCmd, 0)
            Return
        End If
        Dim n As Integer = 0
        Dim tdx = td
        RunInSavepoint(Sub()
                           Using cmd = NewCommand(sql, tr.UsedParams, params)
                               n = cmd.ExecuteNonQuery()
                           End Using
                       End Sub,
                       Function(ex) MapSqlite(ex, tdx, op, st, Function(q) RunRows(q, tr.UsedParams, params, tr)))
        w.Done(tok, TdsWriter.DONE_MORE Or If(NoCount, 0, TdsWriter.DONE_COUNT), curCmd, n)
    End Sub

    Private Function RunRows(sql As String, used As HashSet(Of String), params As Dictionary(Of String, Object), tr As Translator) As List(Of Object())
        Dim list As New List(Of Object())
        Using cmd = NewCommand(sql, used, params)
            Using r = cmd.ExecuteReader()
                While r.Read()
                    Dim vals(r.FieldCount - 1) As Object
                    For i = 0 To r.FieldCount - 1
                        Dim v = r.GetValue(i)
                        vals(i) = If(TypeOf v Is DBNull, Nothing, v)
                    Next
                    list.Add(vals)
                End While
            End Using
        End Using
        Return list
    End Function

    ' Runs work inside a savepoint: a SQLite error or a SQL Server error raised in a callback
    ' rolls back everything the statement did.
    Private Sub RunInSavepoint(work As Action, mapErr As Func(Of SqliteException, TsqlError))
        Values.FuncErr = Nothing
        Db.Exec("SAVEPOINT stmt")
        Dim err As TsqlError = Nothing
        Try
            work()
            If Values.FuncErr IsNot Nothing Then err = Values.FuncErr
        Catch e As TsqlError
            err = If(Values.FuncErr, e)
        Catch ex As SqliteException
            If Values.FuncErr IsNot Nothing Then
                err = Values.FuncErr
            ElseIf mapErr IsNot Nothing Then
                Try
                    Db.Exec("ROLLBACK TO stmt")
                    err = mapErr(ex)
                Catch ex2 As Exception
                    err = New TsqlError(50000, 16, 1, ex.Message)
                End Try
            Else
                err = New TsqlError(50000, 16, 1, ex.Message.Replace(vbCr, " ").Replace(vbLf, " "))
            End If
        End Try
        If err IsNot Nothing Then
            Db.Exec("ROLLBACK TO stmt")
            Db.Exec("RELEASE stmt")
            Values.FuncErr = Nothing
            Select Case err.Number
                Case 245, 241, 242, 8114, 8115
                    err.AbortsBatch = True
                Case 8152, 515
                    If err.Followups.Count = 0 Then err.Terminated()
            End Select
            Throw err
        End If
        Db.Exec("RELEASE stmt")
    End Sub

    Private Shared Function FormatKey(vals As IEnumerable(Of Object)) As String
        Return "(" & String.Join(", ", vals.Select(Function(v) If(v Is Nothing, "<NULL>", If(TypeOf v Is Double, NumberText(v), Convert.ToString(v, CultureInfo.InvariantCulture))))) & ")"
    End Function

    ' Maps a SQLite error to SQL Server's error.
    Private Function MapSqlite(ex As SqliteException, td As TableDef, op As String, st As Stmt, runRows As Func(Of String, List(Of Object()))) As TsqlError
        Dim msg = ex.Message.Replace(vbCr, " ").Replace(vbLf, " ")
        Dim m = RegularExpressions.Regex.Match(msg, "UNIQUE constraint failed: (.*)$")
        If m.Success AndAlso td IsNot Nothing Then
            Dim cols = m.Groups(1).Value.Split(","c).Select(Function(x) x.Trim().Substring(x.Trim().IndexOf("."c) + 1)).ToList()
            Dim isPk = cols.Count = td.PkColumns.Count AndAlso cols.All(Function(c) td.IsPk(c))
            Dim keyText = ""
            Try
                Dim dup = FindDuplicate(td, cols, st, runRows)
                If dup IsNot Nothing Then keyText = " The duplicate key value is " & dup & "."
            Catch
            End Try
            If isPk Then
                Return New TsqlError(2627, 14, 1, "Violation of PRIMARY KEY constraint '" & td.PkName & "'. Cannot insert duplicate key in object 'dbo." & td.Name & "'." & keyText).Terminated()
            End If
            Dim ixName = "UQ"
            Dim isCons = False
            For Each ix In td.Indexes
                If ix.Unique AndAlso ix.Columns.Count = cols.Count AndAlso ix.Columns.All(Function(c) cols.Contains(c, StringComparer.OrdinalIgnoreCase)) Then
                    ixName = ix.Name
                    isCons = ix.IsConstraint
                End If
            Next
            If isCons Then Return New TsqlError(2627, 14, 1, "Violation of UNIQUE KEY constraint '" & ixName & "'. Cannot insert duplicate key in object 'dbo." & td.Name & "'." & keyText).Terminated()
            Return New TsqlError(2601, 14, 1, "Cannot insert duplicate key row in object 'dbo." & td.Name & "' with unique index '" & ixName & "'." & keyText).Terminated()
        End If
        m = RegularExpressions.Regex.Match(msg, "NOT NULL constraint failed: ([^.]*)\.(.*)$")
        If m.Success Then
            Return New TsqlError(515, 16, 2, "Cannot insert the value NULL into column '" & m.Groups(2).Value.Trim() & "', table '" & Db.Name & ".dbo." & If(td IsNot Nothing, td.Name, m.Groups(1).Value) & "'; column does not allow nulls. " & If(op, "INSERT") & " fails.").Terminated()
        End If
        m = RegularExpressions.Regex.Match(msg, "no such table: (.*)$")
        If m.Success Then Return Translator.InvalidObject(m.Groups(1).Value.Trim())
        m = RegularExpressions.Regex.Match(msg, "no such column: (.*)$")
        If m.Success Then
            Dim c = m.Groups(1).Value.Trim()
            Return Translator.InvalidColumn(c.Substring(c.LastIndexOf("."c) + 1))
        End If
        ' A SQLite syntax error becomes error 102 quoting the whole SQLite message, not the
        ' offending token that the real server names.
        If msg.Contains("syntax error") Then Return New TsqlError(102, 15, 1, "Incorrect syntax near '" & msg & "'.") With {.AbortsBatch = True}
        Return New TsqlError(50000, 16, 1, msg)
    End Function

    ' The key value that collides, for the duplicate-key message.
    Private Function FindDuplicate(td As TableDef, cols As List(Of String), st As Stmt, runRows As Func(Of String, List(Of Object()))) As String
        If runRows Is Nothing Then Return Nothing
        Dim tr As New Translator(Db, Nothing)
        Dim keyExprs As New List(Of String)
        Dim fromSql As String
        If TypeOf st Is InsertStmt Then
            Dim ins = DirectCast(st, InsertStmt)
            If ins.Query IsNot Nothing OrElse ins.Rows.Count = 0 Then Return Nothing
            Dim names = If(ins.Columns, td.Columns.Where(Function(c) Not c.Identity).Select(Function(c) c.Name).ToList())
            For Each row In ins.Rows
                Dim sel As New List(Of String)
                For Each kc In cols
                    Dim idx = names.FindIndex(Function(n) String.Equals(n, kc, StringComparison.OrdinalIgnoreCase))
                    Dim c = td.Col(kc)
                    If idx < 0 Then
                        sel.Add(If(c.DefaultExpr IsNot Nothing, tr.DefaultValueSql(c), "NULL"))
                    Else
                        sel.Add(Database.ConvCall(tr.EmitExpr(row(idx), New Scope()).Sql, c.Type))
                    End If
                Next
                Dim vals = runRows("SELECT " & String.Join(", ", sel))(0)
                Dim where As New List(Of String)
                For i = 0 To cols.Count - 1
                    where.Add(Database.Q(cols(i)) & " = (" & sel(i) & ")")
                Next
                If runRows("SELECT 1 FROM " & Database.Q(td.Name) & " WHERE " & String.Join(" AND ", where)).Count > 0 OrElse ins.Rows.Count = 1 Then
                    Return FormatKey(vals)
                End If
            Next
            Return Nothing
        End If
        If TypeOf st Is UpdateStmt Then
            Dim up = DirectCast(st, UpdateStmt)
            If up.From.Count > 0 Then Return Nothing
            Dim sc As New Scope()
            sc.Sources.Add(New Source With {.Name = td.Name, .Ref = Database.Q(td.Name), .Table = td})
            For Each kc In cols
                Dim c = td.Col(kc)
                Dim setE As Expr = Nothing
                For Each kv In up.Sets
                    If String.Equals(kv.Key(kv.Key.Count - 1), kc, StringComparison.OrdinalIgnoreCase) Then setE = kv.Value
                Next
                keyExprs.Add(If(setE Is Nothing, Database.Q(td.Name) & "." & Database.Q(c.Name), Database.ConvCall(tr.EmitExpr(setE, sc).Sql, c.Type)))
            Next
            fromSql = " FROM " & Database.Q(td.Name) & If(up.Where IsNot Nothing, " WHERE " & tr.EmitExpr(up.Where, sc).Sql, "")
            Dim rows = runRows("SELECT " & String.Join(", ", keyExprs) & fromSql & " LIMIT 1")
            If rows.Count > 0 Then Return FormatKey(rows(0))
        End If
        Return Nothing
    End Function

    ' ------------------------------------------------------------------ SET
    Private Sub ExecSet(s As SetStmt)
        Dim v = If(s.Value, "").ToUpperInvariant()
        Dim onOff = (v = "ON")
        For Each o In s.Options
            ' Options not matched below are accepted with no effect, whereas the real server
            ' applies every SET option it accepts to the session.
            Select Case o
                Case "FMTONLY" : FmtOnly = onOff
                Case "NO_BROWSETABLE" : NoBrowse = onOff
                Case "NOCOUNT" : NoCount = onOff
                Case "DATEFORMAT"
                    DateFmt = v.ToLowerInvariant()
                    Values.DateFormat = DateFmt
                Case "LANGUAGE"
                    ' SET LANGUAGE only switches the date order, dmy for names starting with
                    ' BRITISH, FRENCH or DEUTSCH and mdy for anything else, whereas the real
                    ' server also changes the message language, month names and first day of the
                    ' week, and uses dmy for many more languages.
                    If v.StartsWith("BRITISH") OrElse v.StartsWith("FRENCH") OrElse v.StartsWith("DEUTSCH") Then DateFmt = "dmy" Else DateFmt = "mdy"
                    Values.DateFormat = DateFmt
                Case "IDENTITY_INSERT"
                    Dim td = Db.FindTable(s.Table(s.Table.Count - 1))
                    If td Is Nothing Then Throw Translator.InvalidObject(String.Join(".", s.Table))
                    If td.IdentityColumn() Is Nothing Then Throw New TsqlError(8106, 16, 1, "Table '" & td.Name & "' does not have the identity property. Cannot perform SET operation.")
                    ' Turning IDENTITY_INSERT ON for a second table simply moves it there, and OFF
                    ' for any table clears it, whereas the real server allows it ON for one table
                    ' at a time and raises error 8107 when it is already ON for another.
                    IdentityInsertTable = If(onOff, td.Name, Nothing)
            End Select
        Next
    End Sub

    ' ------------------------------------------------------------------ DDL
    Private Shared Function NotFoundObject(parts As List(Of String)) As TsqlError
        Return New TsqlError(4902, 16, 1, "Cannot find the object """ & String.Join(".", parts) & """ because it does not exist or you do not have permissions.")
    End Function

    Private Shared Function CouldNotCreate() As TsqlError
        Return New TsqlError(1750, 16, 0, "Could not create constraint or index. See previous errors.")
    End Function

    Private Shared Function WithFollow(e As TsqlError, f As TsqlError) As TsqlError
        e.Followups.Add(f)
        Return e
    End Function

    Private Function GenName(prefix As String, table As String) As String
        Dim hex As New StringBuilder
        SyncLock Rnd
            For i = 1 To 16
                hex.Append("0123456789ABCDEF"(Rnd.Next(16)))
            Next
        End SyncLock
        Return prefix & "__" & If(table.Length > 8, table.Substring(0, 8), table) & "__" & hex.ToString()
    End Function

    Private Sub ExecDdl(st As Stmt)
        Dim changed = False
        Dim version = Db.MetaVersion
        Try
            Db.Exec("SAVEPOINT ddl")
            changed = True
            Values.FuncErr = Nothing
            If TypeOf st Is CreateTableStmt Then
                CreateTable(DirectCast(st, CreateTableStmt))
            ElseIf TypeOf st Is AlterTableStmt Then
                AlterTable(DirectCast(st, AlterTableStmt))
            ElseIf TypeOf st Is DropTableStmt Then
                DropTable(DirectCast(st, DropTableStmt))
            ElseIf TypeOf st Is CreateIndexStmt Then
                CreateIndex(DirectCast(st, CreateIndexStmt))
            ElseIf TypeOf st Is DropIndexStmt Then
                DropIndex(DirectCast(st, DropIndexStmt))
            ElseIf TypeOf st Is AlterIndexStmt Then
                AlterIndex(DirectCast(st, AlterIndexStmt))
            End If
            If Values.FuncErr IsNot Nothing Then
                Dim fe = Values.FuncErr
                Values.FuncErr = Nothing
                Throw fe
            End If
            Db.Exec("RELEASE ddl")
        Catch ex As Exception
            If changed Then
                Try
                    Db.Exec("ROLLBACK TO ddl")
                    Db.Exec("RELEASE ddl")
                Catch
                End Try
                If Db.MetaVersion <> version Then ReloadMeta()
            End If
            Values.FuncErr = Nothing
            If TypeOf ex Is TsqlError Then
                Dim te = DirectCast(ex, TsqlError)
                If (te.Number = 8152 OrElse te.Number = 515) AndAlso te.Followups.Count = 0 Then te.Terminated()
                Throw
            End If
            If TypeOf ex Is SqliteException Then Throw New TsqlError(50000, 16, 1, ex.Message.Replace(vbCr, " ").Replace(vbLf, " "))
            Throw
        End Try
    End Sub

    Private Sub ReloadMeta()
        Db.Tables.Clear()
        Using cmd = Db.Conn.CreateCommand()
            cmd.CommandText = "SELECT def FROM __tsql_tables"
            Using r = cmd.ExecuteReader()
                While r.Read()
                    Dim td = TableDef.Deserialize(r.GetString(0))
                    Db.Tables(td.Name) = td
                End While
            End Using
        End Using
    End Sub

    Private Function ColumnFromSpec(c As ColumnSpec) As ColumnDef
        Return New ColumnDef With {.Name = c.Name, .Type = c.Type.Clone(), .Nullable = c.Nullable AndAlso Not c.Identity, .Identity = c.Identity,
            .IdentSeed = c.IdentSeed, .IdentIncr = c.IdentIncr, .DefaultExpr = c.DefaultExpr, .DefaultName = c.DefaultName}
    End Function

    Private Sub CheckNewObjectName(name As String, pending As HashSet(Of String))
        If Db.ObjectExists(name) OrElse (pending IsNot Nothing AndAlso pending.Contains(name)) Then
            Throw WithFollow(New TsqlError(2714, 16, 5, "There is already an object named '" & name & "' in the database."), CouldNotCreate())
        End If
        If pending IsNot Nothing Then pending.Add(name)
    End Sub

    Private Sub CreateTable(s As CreateTableStmt)
        Dim name = s.Table(s.Table.Count - 1)
        If Db.ObjectExists(name) Then Throw New TsqlError(2714, 16, 6, "There is already an object named '" & name & "' in the database.")
        Dim td As New TableDef With {.Name = name}
        Dim pending As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {name}
        For Each cs In s.Columns
            If td.Col(cs.Name) IsNot Nothing Then Throw New TsqlError(2705, 16, 3, "Column names in each table must be unique. Column name '" & cs.Name & "' in table '" & name & "' is specified more than once.")
            If cs.Identity AndAlso td.IdentityColumn() IsNot Nothing Then Throw New TsqlError(2744, 16, 2, "Multiple identity columns specified for table '" & name & "'. Only one identity column per table is allowed.")
            td.Columns.Add(ColumnFromSpec(cs))
            If cs.DefaultName IsNot Nothing Then CheckNewObjectName(cs.DefaultName, pending)
        Next
        For Each cons In s.Constraints
            ApplyConstraint(td, cons, pending, s.Columns, True)
        Next
        Db.CreatePhysical(td, td.Name)
        For Each ix In td.Indexes
            Db.CreateIndexPhysical(td, ix)
        Next
        Db.SaveMeta(td)
    End Sub

    ' Adds a constraint to td (the model only); explicit: column specs of this statement (NULL given).
    Private Sub ApplyConstraint(td As TableDef, cons As ConstraintSpec, pending As HashSet(Of String), specs As List(Of ColumnSpec), creating As Boolean)
        Select Case cons.Kind
            Case "PK"
                If td.PkColumns.Count > 0 Then
                    If creating Then Throw WithFollow(New TsqlError(8110, 16, 0, "Cannot add multiple PRIMARY KEY constraints to table '" & td.Name & "'."), CouldNotCreate())
                    Throw WithFollow(New TsqlError(1779, 16, 0, "Table '" & td.Name & "' already has a primary key defined on it."), CouldNotCreate())
                End If
                Dim nm = If(cons.Name, GenName("PK", td.Name))
                CheckNewObjectName(nm, pending)
                For Each cn In cons.Columns
                    Dim c = td.Col(cn)
                    If c Is Nothing Then Throw WithFollow(New TsqlError(1911, 16, 1, "Column name '" & cn & "' does not exist in the target table or view."), CouldNotCreate())
                    Dim explicitNull = False
                    If specs IsNot Nothing Then
                        For Each sp In specs
                            If String.Equals(sp.Name, c.Name, StringComparison.OrdinalIgnoreCase) AndAlso sp.NullSpecified AndAlso sp.Nullable Then explicitNull = True
                        Next
                    End If
                    If explicitNull OrElse (Not creating AndAlso c.Nullable) Then
                        Throw WithFollow(New TsqlError(8111, 16, 1, "Cannot define PRIMARY KEY constraint on nullable column in table '" & td.Name & "'."), CouldNotCreate())
                    End If
                    c.Nullable = False
                    td.PkColumns.Add(c.Name)
                Next
                td.PkName = nm
                td.PkClustered = cons.Clustered
            Case "UNIQUE"
                Dim nm = If(cons.Name, GenName("UQ", td.Name))
                CheckNewObjectName(nm, pending)
                Dim ix As New IndexDef With {.Name = nm, .Unique = True, .IsConstraint = True}
                For Each cn In cons.Columns
                    Dim c = td.Col(cn)
                    If c Is Nothing Then Throw WithFollow(New TsqlError(1911, 16, 1, "Column name '" & cn & "' does not exist in the target table or view."), CouldNotCreate())
                    ix.Columns.Add(c.Name)
                Next
                td.Indexes.Add(ix)
            Case "DEFAULT"
                Dim c = td.Col(cons.ForColumn)
                If c Is Nothing Then Throw WithFollow(New TsqlError(1752, 16, 0, "Column '" & cons.ForColumn & "' in table '" & td.Name & "' is invalid for creating a default constraint."), CouldNotCreate())
                If c.DefaultExpr IsNot Nothing Then Throw WithFollow(New TsqlError(1781, 16, 1, "Column already has a DEFAULT bound to it."), CouldNotCreate())
                Dim nm = If(cons.Name, GenName("DF", td.Name))
                CheckNewObjectName(nm, pending)
                c.DefaultExpr = cons.DefaultExpr
                c.DefaultName = nm
            Case Else
                If cons.Name IsNot Nothing Then
                    CheckNewObjectName(cons.Name, pending)
                    ' Any other kind of constraint is kept only by name, for later name clashes
                    ' and drops, and one without a name is not kept at all; none of them is ever
                    ' enforced, whereas the real server checks CHECK and FOREIGN KEY constraints
                    ' on every write.
                    td.OtherConstraints.Add(cons.Name)
                End If
        End Select
    End Sub

    Private Function FindTableOrFail(parts As List(Of String)) As TableDef
        Dim td = Db.FindTable(parts(parts.Count - 1))
        If td Is Nothing Then Throw NotFoundObject(parts)
        Return td
    End Function

    Private Sub AlterTable(s As AlterTableStmt)
        Dim td = FindTableOrFail(s.Table)
        Select Case s.Action
            Case "NOOP"
                Return
            Case "ADD" : AlterAdd(td, s)
            Case "ALTERCOL" : AlterColumn(td, s.AlterColumn)
            Case "DROPCONS" : DropConstraints(td, s)
            Case "DROPCOL" : DropColumns(td, s)
        End Select
    End Sub

    Private Function IdentitySources(td As TableDef) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each c In td.Columns
            d(c.Name) = Database.Q(c.Name)
        Next
        Return d
    End Function

    Private Sub AlterAdd(td As TableDef, s As AlterTableStmt)
        Dim nt = td.Clone()
        Dim pending As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Dim sources = IdentitySources(td)
        Dim needRebuild = False
        Dim rows As Long = -1
        For Each cs In s.AddColumns
            If nt.Col(cs.Name) IsNot Nothing Then Throw New TsqlError(2705, 16, 4, "Column names in each table must be unique. Column name '" & cs.Name & "' in table '" & td.Name & "' is specified more than once.")
            If cs.Identity AndAlso nt.IdentityColumn() IsNot Nothing Then Throw New TsqlError(2744, 16, 2, "Multiple identity columns specified for table '" & td.Name & "'. Only one identity column per table is allowed.")
            Dim c = ColumnFromSpec(cs)
            If cs.DefaultName IsNot Nothing Then CheckNewObjectName(cs.DefaultName, pending)
            If cs.DefaultExpr IsNot Nothing AndAlso cs.DefaultName Is Nothing Then c.DefaultName = GenName("DF", td.Name)
            If Not c.Nullable AndAlso c.DefaultExpr Is Nothing AndAlso Not c.Identity Then
                If rows < 0 Then rows = Db.RowCount(td)
                If rows > 0 Then Throw New TsqlError(4901, 16, 1, "ALTER TABLE only allows columns to be added that can contain nulls, or have a DEFAULT definition specified, or the column being added is an identity or timestamp column, or alternatively if none of the previous conditions are satisfied the table must be empty to allow addition of this column. Column '" & c.Name & "' cannot be added to non-empty table '" & td.Name & "' because it does not satisfy these conditions.")
            End If
            nt.Columns.Add(c)
            If c.Identity Then
                sources(c.Name) = "(row_number() OVER () * " & c.IdentIncr & " + " & (c.IdentSeed - c.IdentIncr) & ")"
                needRebuild = True
            ElseIf Not c.Nullable AndAlso c.DefaultExpr IsNot Nothing Then
                sources(c.Name) = New Translator(Db, Nothing).DefaultValueSql(c)
                needRebuild = True
            ElseIf Not c.Nullable Then
                needRebuild = True
            End If
        Next
        For Each cons In s.AddConstraints
            ApplyConstraint(nt, cons, pending, s.AddColumns, False)
            If cons.Kind = "PK" Then needRebuild = True
        Next
        If needRebuild Then
            RebuildChecked(td, nt, sources)
        Else
            For Each c In nt.Columns
                If td.Col(c.Name) Is Nothing Then
                    Db.Exec("ALTER TABLE " & Database.Q(td.Name) & " ADD COLUMN " & Database.Q(c.Name) & " " & Database.StorageDecl(c))
                End If
            Next
            For Each ix In nt.Indexes
                If Not td.Indexes.Any(Function(x) String.Equals(x.Name, ix.Name, StringComparison.OrdinalIgnoreCase)) Then CreateIndexChecked(nt, ix)
            Next
            Db.SaveMeta(nt)
        End If
    End Sub

    ' Rebuild, turning a duplicate key found while copying into SQL Server's CREATE UNIQUE INDEX error.
    Private Sub RebuildChecked(td As TableDef, nt As TableDef, sources As Dictionary(Of String, String))
        Try
            Db.Rebuild(td, nt, sources)
        Catch ex As SqliteException
            Dim msg = ex.Message
            If msg.Contains("UNIQUE constraint failed") AndAlso nt.PkColumns.Count > 0 Then
                Throw DuplicateIndexError(td, nt.PkColumns, nt.PkName, sources)
            End If
            If msg.Contains("NOT NULL constraint failed") Then
                Dim m = RegularExpressions.Regex.Match(msg.Replace(vbCr, " ").Replace(vbLf, " "), "NOT NULL constraint failed: ([^.]*)\.(.*)$")
                Dim cn = If(m.Success, m.Groups(2).Value.Trim(), "?")
                Throw New TsqlError(515, 16, 2, "Cannot insert the value NULL into column '" & cn & "', table '" & Db.Name & ".dbo." & td.Name & "'; column does not allow nulls. UPDATE fails.").Terminated()
            End If
            Throw
        End Try
    End Sub

    Private Function DuplicateIndexError(td As TableDef, cols As List(Of String), indexName As String, sources As Dictionary(Of String, String)) As TsqlError
        Dim keyText = ""
        Try
            Dim exprs = cols.Select(Function(c) If(sources IsNot Nothing AndAlso sources.ContainsKey(c), sources(c), Database.Q(c)) & " COLLATE TSQLCI").ToList()
            Using cmd = Db.Conn.CreateCommand()
                cmd.CommandText = "SELECT " & String.Join(", ", exprs) & " FROM " & Database.Q(td.Name) & " GROUP BY " & String.Join(", ", exprs) & " HAVING count(*) > 1 LIMIT 1"
                Using r = cmd.ExecuteReader()
                    If r.Read() Then
                        Dim vals As New List(Of Object)
                        For i = 0 To r.FieldCount - 1
                            vals.Add(If(r.IsDBNull(i), Nothing, r.GetValue(i)))
                        Next
                        keyText = " The duplicate key value is " & FormatKey(vals) & "."
                    End If
                End Using
            End Using
        Catch
        End Try
        Dim e As New TsqlError(1505, 16, 1, "The CREATE UNIQUE INDEX statement terminated because a duplicate key was found for the object name 'dbo." & td.Name & "' and the index name '" & indexName & "'." & keyText)
        e.Followups.Add(CouldNotCreate())
        e.Terminated()
        Return e
    End Function

    Private Sub CreateIndexChecked(td As TableDef, ix As IndexDef)
        Try
            Db.CreateIndexPhysical(td, ix)
        Catch ex As SqliteException
            If ex.Message.Contains("UNIQUE constraint failed") Then Throw DuplicateIndexError(td, ix.Columns, ix.Name, Nothing)
            Throw
        End Try
    End Sub

    Private Sub AlterColumn(td As TableDef, cs As ColumnSpec)
        Dim c = td.Col(cs.Name)
        If c Is Nothing Then Throw New TsqlError(4924, 16, 1, "ALTER TABLE ALTER COLUMN failed because column '" & cs.Name & "' does not exist in table '" & td.Name & "'.")
        Dim failed = "ALTER TABLE ALTER COLUMN " & c.Name & " failed because one or more objects access this column."
        If td.IsPk(c.Name) Then
            Throw WithFollow(New TsqlError(5074, 16, 1, "The object '" & td.PkName & "' is dependent on column '" & c.Name & "'."), New TsqlError(4922, 16, 9, failed))
        End If
        Dim sameFamily = c.Type.Name = cs.Type.Name AndAlso IsTextType(c.Type) AndAlso (cs.Type.Length < 0 OrElse (c.Type.Length >= 0 AndAlso cs.Type.Length >= c.Type.Length))
        For Each ix In td.Indexes
            If ix.Columns.Any(Function(x) String.Equals(x, c.Name, StringComparison.OrdinalIgnoreCase)) Then
                If Not (sameFamily AndAlso (c.Type.Name = "varchar" OrElse c.Type.Name = "nvarchar") AndAlso Not ix.IsConstraint) Then
                    Throw WithFollow(New TsqlError(5074, 16, 1, "The index '" & ix.Name & "' is dependent on column '" & c.Name & "'."), New TsqlError(4922, 16, 9, failed))
                End If
            End If
        Next
        Dim nt = td.Clone()
        Dim nc = nt.Col(c.Name)
        nc.Type = cs.Type.Clone()
        nc.Nullable = If(cs.NullSpecified, cs.Nullable, True)
        If nc.Identity Then nc.Nullable = False
        If sameFamily AndAlso nc.Nullable = c.Nullable Then
            Db.SaveMeta(nt)
            Return
        End If
        Dim sources = IdentitySources(td)
        sources(c.Name) = Database.ConvCall(Database.Q(c.Name), nc.Type)
        RebuildChecked(td, nt, sources)
    End Sub

    Private Sub DropConstraints(td As TableDef, s As AlterTableStmt)
        Dim nt = td.Clone()
        Dim needRebuild = False
        For Each nm In s.DropNames
            If nt.PkName IsNot Nothing AndAlso String.Equals(nt.PkName, nm, StringComparison.OrdinalIgnoreCase) Then
                nt.PkName = Nothing
                nt.PkColumns.Clear()
                needRebuild = True
                Continue For
            End If
            Dim ix = nt.Indexes.FirstOrDefault(Function(x) x.IsConstraint AndAlso String.Equals(x.Name, nm, StringComparison.OrdinalIgnoreCase))
            If ix IsNot Nothing Then
                nt.Indexes.Remove(ix)
                Db.Exec("DROP INDEX IF EXISTS " & Database.Q(Database.IndexPhysName(td.Name, ix.Name)))
                Continue For
            End If
            Dim dc = nt.Columns.FirstOrDefault(Function(x) x.DefaultName IsNot Nothing AndAlso String.Equals(x.DefaultName, nm, StringComparison.OrdinalIgnoreCase))
            If dc IsNot Nothing Then
                dc.DefaultExpr = Nothing
                dc.DefaultName = Nothing
                Continue For
            End If
            Dim oc = nt.OtherConstraints.FirstOrDefault(Function(x) String.Equals(x, nm, StringComparison.OrdinalIgnoreCase))
            If oc IsNot Nothing Then
                nt.OtherConstraints.Remove(oc)
                Continue For
            End If
            If s.IfExists Then Continue For
            Throw WithFollow(New TsqlError(3728, 16, 1, "'" & nm & "' is not a constraint."), New TsqlError(3727, 16, 0, "Could not drop constraint. See previous errors."))
        Next
        If needRebuild Then
            RebuildChecked(td, nt, IdentitySources(td))
        Else
            Db.SaveMeta(nt)
        End If
    End Sub

    Private Sub DropColumns(td As TableDef, s As AlterTableStmt)
        Dim nt = td.Clone()
        For Each nm In s.DropNames
            Dim c = nt.Col(nm)
            If c Is Nothing Then
                If s.IfExists Then Continue For
                Throw New TsqlError(4924, 16, 1, "ALTER TABLE DROP COLUMN failed because column '" & nm & "' does not exist in table '" & td.Name & "'.")
            End If
            Dim failed = "ALTER TABLE DROP COLUMN " & c.Name & " failed because one or more objects access this column."
            If nt.IsPk(c.Name) Then Throw WithFollow(New TsqlError(5074, 16, 1, "The object '" & nt.PkName & "' is dependent on column '" & c.Name & "'."), New TsqlError(4922, 16, 9, failed))
            For Each ix In nt.Indexes
                If ix.Columns.Any(Function(x) String.Equals(x, c.Name, StringComparison.OrdinalIgnoreCase)) Then
                    Throw WithFollow(New TsqlError(5074, 16, 1, "The " & If(ix.IsConstraint, "object", "index") & " '" & ix.Name & "' is dependent on column '" & c.Name & "'."), New TsqlError(4922, 16, 9, failed))
                End If
            Next
            If c.DefaultName IsNot Nothing Then Throw WithFollow(New TsqlError(5074, 16, 1, "The object '" & c.DefaultName & "' is dependent on column '" & c.Name & "'."), New TsqlError(4922, 16, 9, failed))
            nt.Columns.Remove(c)
        Next
        If nt.Columns.Count = 0 Then Throw New TsqlError(4923, 16, 1, "ALTER TABLE DROP COLUMN failed because '" & s.DropNames(0) & "' is the only data column in table '" & td.Name & "'. A table must have at least one data column.")
        Dim sources = IdentitySources(nt)
        RebuildChecked(td, nt, sources)
    End Sub

    Private Sub DropTable(s As DropTableStmt)
        For Each parts In s.Tables
            Dim td = Db.FindTable(parts(parts.Count - 1))
            If td Is Nothing Then
                If s.IfExists Then Continue For
                Throw New TsqlError(3701, 11, 5, "Cannot drop the table '" & String.Join(".", parts) & "', because it does not exist or you do not have permission.")
            End If
            Db.Exec("DROP TABLE " & Database.Q(td.Name))
            Db.DeleteMeta(td.Name)
        Next
    End Sub

    Private Sub CreateIndex(s As CreateIndexStmt)
        Dim td = Db.FindTable(s.Table(s.Table.Count - 1))
        If td Is Nothing Then Throw New TsqlError(1088, 16, 12, "Cannot find the object """ & String.Join(".", s.Table) & """ because it does not exist or you do not have permissions.")
        If td.Indexes.Any(Function(x) String.Equals(x.Name, s.Name, StringComparison.OrdinalIgnoreCase)) OrElse String.Equals(td.PkName, s.Name, StringComparison.OrdinalIgnoreCase) Then
            Throw New TsqlError(1913, 16, 1, "The operation failed because an index or statistics with name '" & s.Name & "' already exists on table 'dbo." & td.Name & "'.")
        End If
        Dim nt = td.Clone()
        Dim ix As New IndexDef With {.Name = s.Name, .Unique = s.Unique}
        For Each cn In s.Columns
            Dim c = td.Col(cn)
            If c Is Nothing Then Throw New TsqlError(1911, 16, 1, "Column name '" & cn & "' does not exist in the target table or view.")
            ix.Columns.Add(c.Name)
        Next
        nt.Indexes.Add(ix)
        CreateIndexChecked(nt, ix)
        Db.SaveMeta(nt)
    End Sub

    Private Sub DropIndex(s As DropIndexStmt)
        Dim td = Db.FindTable(s.Table(s.Table.Count - 1))
        Dim ix = If(td Is Nothing, Nothing, td.Indexes.FirstOrDefault(Function(x) Not x.IsConstraint AndAlso String.Equals(x.Name, s.Name, StringComparison.OrdinalIgnoreCase)))
        ' An index that backs a UNIQUE constraint is skipped by this search, so dropping it gives
        ' error 3701, where the real server refuses an explicit DROP INDEX on such an index with
        ' error 3723.
        If ix Is Nothing Then Throw New TsqlError(3701, 11, 7, "Cannot drop the index '" & String.Join(".", s.Table) & "." & s.Name & "', because it does not exist or you do not have permission.")
        Dim nt = td.Clone()
        nt.Indexes.RemoveAll(Function(x) String.Equals(x.Name, ix.Name, StringComparison.OrdinalIgnoreCase))
        Db.Exec("DROP INDEX IF EXISTS " & Database.Q(Database.IndexPhysName(td.Name, ix.Name)))
        Db.SaveMeta(nt)
    End Sub

    Private Sub AlterIndex(s As AlterIndexStmt)
        Dim td = Db.FindTable(s.Table(s.Table.Count - 1))
        If td Is Nothing Then Throw New TsqlError(1088, 16, 9, "Cannot find the object """ & String.Join(".", s.Table) & """ because it does not exist or you do not have permissions.")
        If s.Name IsNot Nothing AndAlso Not String.Equals(s.Name, td.PkName, StringComparison.OrdinalIgnoreCase) AndAlso Not td.Indexes.Any(Function(x) String.Equals(x.Name, s.Name, StringComparison.OrdinalIgnoreCase)) Then
            Throw New TsqlError(1088, 16, 12, "Cannot find index '" & s.Name & "'.")
        End If
        ' Every ALTER INDEX, whatever its action (REBUILD, REORGANIZE, DISABLE), rebuilds all of
        ' the table's SQLite indexes, so a disabled index stays in use, unlike the real server,
        ' which carries out the action asked for on the named index only.
        Db.Exec("REINDEX " & Database.Q(td.Name))
    End Sub
End Class
