' SQL Server stand-in, written for the ZenneLin project: the parsed form of the T-SQL statements
' the program sends, and the SQL Server error it raises (number, class, state, text).
Option Strict On
Option Infer On

Public Class TsqlError
    Inherits Exception
    Public ReadOnly Number As Integer
    Public ReadOnly Severity As Byte
    Public ReadOnly State As Byte
    ' Errors sent after this one (e.g. 1750 "Could not create constraint", 3621 "The statement has been terminated.")
    Public ReadOnly Followups As New List(Of TsqlError)
    ' Name resolution and syntax errors end the whole batch; constraint errors end only the statement.
    Public AbortsBatch As Boolean

    Public Sub New(number As Integer, severity As Integer, state As Integer, message As String)
        MyBase.New(message)
        Me.Number = number
        Me.Severity = CByte(severity)
        Me.State = CByte(state)
    End Sub

    Public Function Follow(number As Integer, severity As Integer, state As Integer, message As String) As TsqlError
        Followups.Add(New TsqlError(number, severity, state, message))
        Return Me
    End Function

    Public Function Terminated() As TsqlError
        Return Follow(3621, 0, 0, "The statement has been terminated.")
    End Function
End Class

Public Enum ExprKind
    Lit
    Col
    Star
    Param
    Unary
    Binary
    NotE
    LikeE
    InList
    InSub
    Between
    IsNull
    Exists
    Func
    Cast
    CaseE
    SubQuery
End Enum

Public Class Expr
    Public Kind As ExprKind
    ' Lit: Value is String, Long, Decimal, Double or Nothing (NULL); Unicode for N'..'
    Public Value As Object
    Public Unicode As Boolean
    Public LitText As String
    ' Col / Star: name parts (Star: qualifier parts, may be empty)
    Public Parts As List(Of String)
    ' Param / Func name / operator
    Public Name As String
    Public Op As String
    Public Left As Expr
    Public Right As Expr
    Public Third As Expr
    Public Args As New List(Of Expr)
    Public Distinct As Boolean
    Public Negated As Boolean
    Public CountStar As Boolean
    Public CastType As TypeSpec
    Public Style As Expr
    Public Whens As New List(Of Expr)   ' pairs: when, then, when, then...
    Public ElseE As Expr
    Public Query As SelectStmt

    Public Shared Function Literal(v As Object, text As String) As Expr
        Return New Expr With {.Kind = ExprKind.Lit, .Value = v, .LitText = text}
    End Function
End Class

Public Class TypeSpec
    Public Name As String          ' lower-case base name: int, varchar, decimal, ...
    Public Length As Integer = 0   ' chars for char types, -1 for MAX
    Public Precision As Integer = 0
    Public Scale As Integer = 0

    Public Function Clone() As TypeSpec
        Return DirectCast(MemberwiseClone(), TypeSpec)
    End Function

    Public Overrides Function ToString() As String
        Select Case Name
            Case "char", "varchar", "nchar", "nvarchar", "binary", "varbinary"
                Return Name & "(" & If(Length < 0, "max", Length.ToString()) & ")"
            Case "decimal", "numeric"
                Return Name & "(" & Precision & "," & Scale & ")"
            Case Else
                Return Name
        End Select
    End Function
End Class

Public Class SelectItem
    Public E As Expr
    Public AliasName As String
End Class

Public Class TableRef
    Public Parts As List(Of String)     ' Nothing for a derived table
    Public Query As SelectStmt
    Public AliasName As String
    Public JoinType As String           ' Nothing for the first or a comma item; INNER, LEFT, RIGHT, FULL, CROSS
    Public OnExpr As Expr

    Public ReadOnly Property TableName As String
        Get
            Return Parts(Parts.Count - 1)
        End Get
    End Property
End Class

Public Class OrderItem
    Public E As Expr
    Public Desc As Boolean
End Class

Public MustInherit Class Stmt
    Public StartPos As Integer
End Class

Public Class SelectStmt
    Inherits Stmt
    Public Distinct As Boolean
    Public Top As Expr
    Public TopPercent As Boolean
    Public Items As New List(Of SelectItem)
    Public From As New List(Of TableRef)
    Public Where As Expr
    Public GroupBy As New List(Of Expr)
    Public Having As Expr
    Public OrderBy As New List(Of OrderItem)
    Public UnionNext As SelectStmt
    Public UnionAll As Boolean
End Class

Public Class InsertStmt
    Inherits Stmt
    Public Table As List(Of String)
    Public Columns As List(Of String)
    Public Rows As New List(Of List(Of Expr))
    Public Query As SelectStmt
    Public DefaultValues As Boolean
End Class

Public Class UpdateStmt
    Inherits Stmt
    Public Target As List(Of String)
    Public Sets As New List(Of KeyValuePair(Of List(Of String), Expr))
    Public From As New List(Of TableRef)
    Public Where As Expr
End Class

Public Class DeleteStmt
    Inherits Stmt
    Public Target As List(Of String)
    Public From As New List(Of TableRef)
    Public Where As Expr
End Class

Public Class ColumnSpec
    Public Name As String
    Public Type As TypeSpec
    Public Nullable As Boolean = True
    Public NullSpecified As Boolean
    Public Identity As Boolean
    Public IdentSeed As Long = 1
    Public IdentIncr As Long = 1
    Public DefaultExpr As String        ' T-SQL text of the default expression
    Public DefaultName As String
End Class

Public Class ConstraintSpec
    Public Name As String
    Public Kind As String               ' PK, UNIQUE, FK, CHECK, DEFAULT
    Public Columns As New List(Of String)
    Public Clustered As Boolean = True
    Public DefaultExpr As String
    Public ForColumn As String
End Class

Public Class CreateTableStmt
    Inherits Stmt
    Public Table As List(Of String)
    Public Columns As New List(Of ColumnSpec)
    Public Constraints As New List(Of ConstraintSpec)
End Class

Public Class AlterTableStmt
    Inherits Stmt
    Public Table As List(Of String)
    Public Action As String             ' ADD, ALTERCOL, DROPCONS, DROPCOL, NOOP
    Public AddColumns As New List(Of ColumnSpec)
    Public AddConstraints As New List(Of ConstraintSpec)
    Public AlterColumn As ColumnSpec
    Public DropNames As New List(Of String)
    Public IfExists As Boolean
End Class

Public Class DropTableStmt
    Inherits Stmt
    Public Tables As New List(Of List(Of String))
    Public IfExists As Boolean
End Class

Public Class CreateIndexStmt
    Inherits Stmt
    Public Name As String
    Public Table As List(Of String)
    Public Columns As New List(Of String)
    Public Unique As Boolean
End Class

Public Class DropIndexStmt
    Inherits Stmt
    Public Name As String
    Public Table As List(Of String)
End Class

Public Class AlterIndexStmt
    Inherits Stmt
    Public Name As String               ' Nothing for ALL
    Public Table As List(Of String)
End Class

Public Class SetStmt
    Inherits Stmt
    Public Options As New List(Of String)   ' upper-case option names
    Public Value As String                  ' ON/OFF or the value text
    Public Table As List(Of String)         ' IDENTITY_INSERT
End Class

Public Class TruncateStmt
    Inherits Stmt
    Public Table As List(Of String)
End Class

Public Class NoopStmt
    Inherits Stmt
    Public What As String
End Class
