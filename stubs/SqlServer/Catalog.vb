' SQL Server stand-in, written for the ZenneLin project: one catalog (database) held in one SQLite
' file. The SQL Server definition of every table (declared types, lengths, NULL/NOT NULL, IDENTITY,
' DEFAULTs, the PRIMARY KEY and its constraint name, indexes) is kept in the table __tsql_tables of
' the same file; SQLite tables are (re)built from it, so ALTER COLUMN and key changes really change
' the stored table.
Option Strict On
Option Infer On

Imports System.IO
Imports System.Text
Imports Mono.Data.Sqlite

''' <summary>
''' Keeps each table's SQL Server definition as tab-separated text in the __tsql_tables table of one
''' SQLite file per catalog. Real SQLite tables and indexes are built from that definition, and a
''' rebuilt table is filled by copying the rows across when a definition changes.
''' </summary>
Public Class ColumnDef
    Public Name As String
    Public Type As TypeSpec
    Public Nullable As Boolean = True
    Public Identity As Boolean
    Public IdentSeed As Long = 1
    Public IdentIncr As Long = 1
    Public DefaultExpr As String
    Public DefaultName As String

    Public Function Clone() As ColumnDef
        Dim c = DirectCast(MemberwiseClone(), ColumnDef)
        c.Type = Type.Clone()
        Return c
    End Function
End Class

Public Class IndexDef
    Public Name As String
    Public Columns As New List(Of String)
    Public Unique As Boolean
    Public IsConstraint As Boolean   ' a UNIQUE constraint (dropped by DROP CONSTRAINT)
End Class

Public Class TableDef
    Public Name As String
    Public Columns As New List(Of ColumnDef)
    Public PkName As String
    Public PkColumns As New List(Of String)
    Public PkClustered As Boolean = True
    Public Indexes As New List(Of IndexDef)
    Public OtherConstraints As New List(Of String)   ' FK / CHECK names, kept so they can be dropped

    Public Function Col(name As String) As ColumnDef
        For Each c In Columns
            If String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase) Then Return c
        Next
        Return Nothing
    End Function

    Public Function IsPk(name As String) As Boolean
        For Each c In PkColumns
            If String.Equals(c, name, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

    ' The identity column stored as SQLite's rowid (INTEGER PRIMARY KEY AUTOINCREMENT).
    Public Function RowidIdentity() As ColumnDef
        If PkColumns.Count <> 1 Then Return Nothing
        Dim c = Col(PkColumns(0))
        If c IsNot Nothing AndAlso c.Identity AndAlso IsIntType(c.Type) Then Return c
        Return Nothing
    End Function

    Public Function IdentityColumn() As ColumnDef
        For Each c In Columns
            If c.Identity Then Return c
        Next
        Return Nothing
    End Function

    Public Function Clone() As TableDef
        Dim t As New TableDef With {.Name = Name, .PkName = PkName, .PkClustered = PkClustered}
        For Each c In Columns
            t.Columns.Add(c.Clone())
        Next
        t.PkColumns.AddRange(PkColumns)
        For Each ix In Indexes
            Dim n As New IndexDef With {.Name = ix.Name, .Unique = ix.Unique, .IsConstraint = ix.IsConstraint}
            n.Columns.AddRange(ix.Columns)
            t.Indexes.Add(n)
        Next
        t.OtherConstraints.AddRange(OtherConstraints)
        Return t
    End Function

    ' ---------------------------------------------------------------- persistence
    Private Shared Function Esc(s As String) As String
        If s Is Nothing Then Return "~"
        Return Uri.EscapeDataString(s)
    End Function

    Private Shared Function Unesc(s As String) As String
        If s = "~" Then Return Nothing
        Return Uri.UnescapeDataString(s)
    End Function

    Public Function Serialize() As String
        Dim sb As New StringBuilder
        sb.Append("T").Append(vbTab).Append(Esc(Name)).Append(vbTab).Append(Esc(PkName)).Append(vbTab).Append(If(PkClustered, "1", "0")).Append(vbTab).Append(Esc(String.Join(",", PkColumns))).Append(vbLf)
        For Each c In Columns
            sb.Append("C").Append(vbTab).Append(Esc(c.Name)).Append(vbTab).Append(c.Type.Name).Append(vbTab).Append(c.Type.Length).Append(vbTab).Append(c.Type.Precision).Append(vbTab).Append(c.Type.Scale).Append(vbTab)
            sb.Append(If(c.Nullable, "1", "0")).Append(vbTab).Append(If(c.Identity, "1", "0")).Append(vbTab).Append(c.IdentSeed).Append(vbTab).Append(c.IdentIncr).Append(vbTab).Append(Esc(c.DefaultExpr)).Append(vbTab).Append(Esc(c.DefaultName)).Append(vbLf)
        Next
        For Each ix In Indexes
            sb.Append("I").Append(vbTab).Append(Esc(ix.Name)).Append(vbTab).Append(If(ix.Unique, "1", "0")).Append(vbTab).Append(If(ix.IsConstraint, "1", "0")).Append(vbTab).Append(Esc(String.Join(",", ix.Columns))).Append(vbLf)
        Next
        For Each o In OtherConstraints
            sb.Append("O").Append(vbTab).Append(Esc(o)).Append(vbLf)
        Next
        Return sb.ToString()
    End Function

    Public Shared Function Deserialize(text As String) As TableDef
        Dim t As New TableDef
        For Each line In text.Split({vbLf(0)}, StringSplitOptions.RemoveEmptyEntries)
            Dim f = line.Split(vbTab(0))
            Select Case f(0)
                Case "T"
                    t.Name = Unesc(f(1))
                    t.PkName = Unesc(f(2))
                    t.PkClustered = f(3) = "1"
                    Dim pk = Unesc(f(4))
                    If Not String.IsNullOrEmpty(pk) Then t.PkColumns.AddRange(pk.Split(","c))
                Case "C"
                    Dim c As New ColumnDef With {.Name = Unesc(f(1)), .Type = New TypeSpec With {.Name = f(2), .Length = CInt(f(3)), .Precision = CInt(f(4)), .Scale = CInt(f(5))}}
                    c.Nullable = f(6) = "1"
                    c.Identity = f(7) = "1"
                    c.IdentSeed = CLng(f(8))
                    c.IdentIncr = CLng(f(9))
                    c.DefaultExpr = Unesc(f(10))
                    c.DefaultName = Unesc(f(11))
                    t.Columns.Add(c)
                Case "I"
                    Dim ix As New IndexDef With {.Name = Unesc(f(1)), .Unique = f(2) = "1", .IsConstraint = f(3) = "1"}
                    ix.Columns.AddRange(Unesc(f(4)).Split(","c))
                    t.Indexes.Add(ix)
                Case "O"
                    t.OtherConstraints.Add(Unesc(f(1)))
            End Select
        Next
        Return t
    End Function
End Class

Public Class Database
    Public ReadOnly Name As String
    Public ReadOnly Conn As SqliteConnection
    Public ReadOnly Lock As New Object
    Public ReadOnly Tables As New Dictionary(Of String, TableDef)(StringComparer.OrdinalIgnoreCase)
    ' Bumped whenever a table definition is saved or deleted (to know when to reload after a rollback).
    Public MetaVersion As Integer

    Public Sub New(name As String, path As String)
        Me.Name = name
        Conn = New SqliteConnection("Data Source=" & path & ";Version=3")
        Conn.Open()
        Exec("PRAGMA journal_mode=WAL")
        Exec("PRAGMA synchronous=NORMAL")
        Exec("CREATE TABLE IF NOT EXISTS __tsql_tables (name TEXT PRIMARY KEY COLLATE NOCASE, def TEXT)")
        Using cmd = Conn.CreateCommand()
            cmd.CommandText = "SELECT def FROM __tsql_tables"
            Using r = cmd.ExecuteReader()
                While r.Read()
                    Dim td = TableDef.Deserialize(r.GetString(0))
                    Tables(td.Name) = td
                End While
            End Using
        End Using
    End Sub

    Public Sub Exec(sql As String)
        Using cmd = Conn.CreateCommand()
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Function Scalar(sql As String) As Object
        Using cmd = Conn.CreateCommand()
            cmd.CommandText = sql
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Public Function FindTable(name As String) As TableDef
        Dim td As TableDef = Nothing
        If Tables.TryGetValue(name, td) Then Return td
        Return Nothing
    End Function

    ' Object names share one namespace in SQL Server: tables and constraints.
    Public Function ObjectExists(name As String) As Boolean
        If Tables.ContainsKey(name) Then Return True
        For Each t In Tables.Values
            If t.PkName IsNot Nothing AndAlso String.Equals(t.PkName, name, StringComparison.OrdinalIgnoreCase) Then Return True
            For Each c In t.Columns
                If c.DefaultName IsNot Nothing AndAlso String.Equals(c.DefaultName, name, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            For Each ix In t.Indexes
                If ix.IsConstraint AndAlso String.Equals(ix.Name, name, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            For Each o In t.OtherConstraints
                If String.Equals(o, name, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
        Next
        Return False
    End Function

    Public Shared Function Q(name As String) As String
        Return """" & name.Replace("""", """""") & """"
    End Function

    Public Shared Function StorageDecl(c As ColumnDef) As String
        Select Case c.Type.Name
            Case "int", "bigint", "smallint", "tinyint", "bit" : Return "INTEGER"
            ' decimal and numeric columns get SQLite NUMERIC affinity, so values are stored as
            ' SQLite integers or floating-point reals rather than as SQL Server's exact
            ' fixed-scale decimals. Date, time and other unlisted types are stored as plain TEXT.
            Case "decimal", "numeric" : Return "NUMERIC"
            Case "float", "real" : Return "FLOAT"
            Case "char", "varchar", "nchar", "nvarchar", "text", "ntext" : Return "TEXT COLLATE TSQLCI"
            Case "binary", "varbinary", "image" : Return "BLOB"
            Case Else : Return "TEXT"
        End Select
    End Function

    Public Shared Function IndexPhysName(table As String, index As String) As String
        Return table & "$" & index
    End Function

    ''' <summary>
    ''' The SQLite table itself enforces only NOT NULL and the primary key, with unique indexes
    ''' added by CreateIndexPhysical. FOREIGN KEY and CHECK constraints are kept only as names in
    ''' OtherConstraints, so writes are not checked against them as SQL Server checks them.
    ''' </summary>
    Public Sub CreatePhysical(td As TableDef, physName As String)
        Dim sb As New StringBuilder
        sb.Append("CREATE TABLE ").Append(Q(physName)).Append(" (")
        Dim rowid = td.RowidIdentity()
        Dim first = True
        For Each c In td.Columns
            If Not first Then sb.Append(", ")
            first = False
            sb.Append(Q(c.Name)).Append(" ")
            If c Is rowid Then
                sb.Append("INTEGER PRIMARY KEY AUTOINCREMENT")
            Else
                sb.Append(StorageDecl(c))
                If Not c.Nullable Then sb.Append(" NOT NULL")
            End If
        Next
        If td.PkColumns.Count > 0 AndAlso rowid Is Nothing Then
            sb.Append(", PRIMARY KEY (")
            For i = 0 To td.PkColumns.Count - 1
                If i > 0 Then sb.Append(", ")
                sb.Append(Q(td.PkColumns(i)))
            Next
            sb.Append(")")
        End If
        sb.Append(")")
        ' a clustered primary key keeps the rows in key order, as SQL Server stores them
        If td.PkColumns.Count > 0 AndAlso rowid Is Nothing AndAlso td.PkClustered Then sb.Append(" WITHOUT ROWID")
        Exec(sb.ToString())
    End Sub

    Public Shared Function HasRowid(td As TableDef) As Boolean
        Return Not (td.PkColumns.Count > 0 AndAlso td.RowidIdentity() Is Nothing AndAlso td.PkClustered)
    End Function

    Public Sub CreateIndexPhysical(td As TableDef, ix As IndexDef)
        Dim sb As New StringBuilder
        sb.Append("CREATE ").Append(If(ix.Unique, "UNIQUE ", "")).Append("INDEX ").Append(Q(IndexPhysName(td.Name, ix.Name))).Append(" ON ").Append(Q(td.Name)).Append(" (")
        For i = 0 To ix.Columns.Count - 1
            If i > 0 Then sb.Append(", ")
            sb.Append(Q(ix.Columns(i)))
        Next
        sb.Append(")")
        Exec(sb.ToString())
    End Sub

    Public Sub SaveMeta(td As TableDef)
        Using cmd = Conn.CreateCommand()
            cmd.CommandText = "INSERT OR REPLACE INTO __tsql_tables (name, def) VALUES (@n, @d)"
            cmd.Parameters.AddWithValue("@n", td.Name)
            cmd.Parameters.AddWithValue("@d", td.Serialize())
            cmd.ExecuteNonQuery()
        End Using
        Tables.Remove(td.Name)
        Tables(td.Name) = td
        MetaVersion += 1
    End Sub

    Public Sub DeleteMeta(name As String)
        Using cmd = Conn.CreateCommand()
            cmd.CommandText = "DELETE FROM __tsql_tables WHERE name = @n"
            cmd.Parameters.AddWithValue("@n", name)
            cmd.ExecuteNonQuery()
        End Using
        Tables.Remove(name)
        MetaVersion += 1
    End Sub

    Public Function RowCount(td As TableDef) As Long
        Return CLng(Scalar("SELECT count(*) FROM " & Q(td.Name)))
    End Function

    Public Shared Function ConvCall(valueSql As String, t As TypeSpec) As String
        Return "tsql_fn('conv', " & valueSql & ", '" & t.Name & "', " & t.Length & ", " & t.Precision & ", " & t.Scale & ")"
    End Function

    ' Rebuilds the table from newTd, copying rows; sources maps a new column to the SQL expression
    ' over the old table (Nothing: NULL). Runs inside the caller's savepoint.
    Public Sub Rebuild(oldTd As TableDef, newTd As TableDef, sources As Dictionary(Of String, String))
        Dim tmp = "__rebuild_" & newTd.Name
        Exec("DROP TABLE IF EXISTS " & Q(tmp))
        CreatePhysical(newTd, tmp)
        Dim cols As New List(Of String)
        Dim exprs As New List(Of String)
        For Each c In newTd.Columns
            cols.Add(Q(c.Name))
            Dim src As String = Nothing
            sources.TryGetValue(c.Name, src)
            exprs.Add(If(src, "NULL"))
        Next
        Exec("INSERT INTO " & Q(tmp) & " (" & String.Join(", ", cols) & ") SELECT " & String.Join(", ", exprs) & " FROM " & Q(oldTd.Name))
        If FuncErr IsNot Nothing Then Return
        Exec("DROP TABLE " & Q(oldTd.Name))
        Exec("ALTER TABLE " & Q(tmp) & " RENAME TO " & Q(newTd.Name))
        For Each ix In newTd.Indexes
            CreateIndexPhysical(newTd, ix)
        Next
        SaveMeta(newTd)
    End Sub
End Class

' All catalogs of this server, opened or created on first use.
Public Class Catalogs
    Public Shared DataDir As String
    Public Shared SchemaDir As String
    Private Shared ReadOnly Dbs As New Dictionary(Of String, Database)(StringComparer.OrdinalIgnoreCase)
    Private Shared ReadOnly GlobalLock As New Object

    Public Shared Function ValidName(name As String) As Boolean
        If String.IsNullOrWhiteSpace(name) OrElse name.Length > 128 Then Return False
        For Each ch In name
            If Not (Char.IsLetterOrDigit(ch) OrElse ch = "_"c OrElse ch = "-"c OrElse ch = " "c OrElse ch = "."c) Then Return False
        Next
        Return Not name.StartsWith(".")
    End Function

    Public Shared Function Open(name As String) As Database
        SyncLock GlobalLock
            Dim db As Database = Nothing
            If Dbs.TryGetValue(name, db) Then Return db
            Dim path = IO.Path.Combine(DataDir, name & ".db")
            ' catalog names are case-insensitive, file names may not be
            For Each f In Directory.GetFiles(DataDir, "*.db")
                If String.Equals(IO.Path.GetFileNameWithoutExtension(f), name, StringComparison.OrdinalIgnoreCase) Then path = f
            Next
            Dim isNew = Not File.Exists(path)
            db = New Database(name, path)
            Dbs(name) = db
            ' A catalog name with no file yet is created on first open and filled from the schema
            ' folder. SQL Server instead refuses a connection to a database that does not exist.
            If isNew AndAlso Not String.Equals(name, "master", StringComparison.OrdinalIgnoreCase) Then ApplySchema(db)
            Return db
        End SyncLock
    End Function

    ' Applies every *.sql file of the schema folder, in name order, split at GO lines.
    Private Shared Sub ApplySchema(db As Database)
        If String.IsNullOrEmpty(SchemaDir) OrElse Not Directory.Exists(SchemaDir) Then Return
        Dim files = Directory.GetFiles(SchemaDir, "*.sql")
        Array.Sort(files, StringComparer.Ordinal)
        Dim sess As New Session(db, "schema")
        Dim failures = 0
        For Each f In files
            Dim text = File.ReadAllText(f)
            For Each batch In SplitGo(text)
                If batch.Trim() = "" Then Continue For
                Dim errs = sess.ExecuteSilently(batch)
                For Each e In errs
                    failures += 1
                    Console.Error.WriteLine("schema " & IO.Path.GetFileName(f) & ": error " & e.Number & ": " & e.Message)
                Next
            Next
        Next
        Console.Error.WriteLine("created database " & db.Name & " from " & files.Length & " schema file(s), " & failures & " error(s)")
    End Sub

    Public Shared Function SplitGo(content As String) As List(Of String)
        Dim list As New List(Of String)
        Dim sb As New StringBuilder
        For Each line In content.Replace(vbCrLf, vbLf).Split(vbLf(0))
            ' A count after GO, as in GO 3, is matched but ignored, so the batch is kept once. The
            ' SQL Server command-line tools run such a batch that many times.
            If RegularExpressions.Regex.IsMatch(line, "^\s*GO\s*(\d+)?\s*(--.*)?$", RegularExpressions.RegexOptions.IgnoreCase) Then
                list.Add(sb.ToString())
                sb.Clear()
            Else
                sb.Append(line).Append(vbLf)
            End If
        Next
        list.Add(sb.ToString())
        Return list
    End Function
End Class
