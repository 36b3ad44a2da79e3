' Stand-in for CrystalDecisions.CrystalReports.Engine (Crystal Reports runtime), written for this project.
' A ReportDocument here does not read or lay out the .rpt file: Load only checks that the layout file
' exists (the real engine fails too when it is missing) and remembers its name. The document keeps the
' rows handed to it (SetDataSource, Database.Tables(name).SetDataSource, Subreports(name)), the viewer
' shows them as tables, and Export writes them as an Excel workbook (.xls) to the disk file named in
' ExportOptions. No formulas, grouping, sections or page layout of the real reports are reproduced.

Imports System.Collections
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.IO
Imports System.Reflection
Imports CrystalDecisions.Shared
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class ReportDocument
        Inherits Component

        Private _fileName As String = ""
        Private _database As Database
        Private _subreports As Subreports
        Private _exportOptions As New ExportOptions
        Private _reportDefinition As New ReportDefinition
        Private _name As String = ""
        ' The tables in the order they were first given rows: name -> rows (a list, DataTable, ...).
        Friend ReadOnly TableNames As New List(Of String)
        Friend ReadOnly TableData As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Public Sub New()
            MyBase.New()
            _database = New Database(Me)
            _subreports = New Subreports(Me)
        End Sub

        Friend Property ReportName As String
            Get
                If _name <> "" Then Return _name
                Return Path.GetFileName(_fileName.Replace("\", "/"))
            End Get
            Set(ByVal value As String)
                _name = value
            End Set
        End Property

        ' Like the real engine, a missing layout file is an error. The rows given before are dropped,
        ' because a newly loaded report starts without data.
        Public Overridable Sub Load(ByVal filename As String)
            If filename Is Nothing OrElse Not File.Exists(filename) Then
                Throw New LoadSaveReportException("Load report failed. File not found: " & filename)
            End If
            _fileName = filename
            TableNames.Clear()
            TableData.Clear()
            _subreports.Clear()
        End Sub

        ' A closed report holds no layout or rows, as after the real engine's Close.
        Public Sub Close()
            _fileName = ""
            TableNames.Clear()
            TableData.Clear()
            _subreports.Clear()
        End Sub

        ' A list of row objects becomes the table named after the row class (Namespace_Class, as the
        ' real engine names a table made from a class); a DataTable keeps its own name; a DataSet
        ' gives each of its tables.
        Public Sub SetDataSource(ByVal val As Object)
            If TypeOf val Is DataSet Then
                For Each dt As DataTable In CType(val, DataSet).Tables
                    SetTable(dt.TableName, dt)
                Next
            ElseIf TypeOf val Is DataTable Then
                SetTable(CType(val, DataTable).TableName, val)
            ElseIf TypeOf val Is IEnumerable AndAlso Not TypeOf val Is String Then
                SetTable(RowTypeName(val), val)
            Else
                Throw New ArgumentException("SetDataSource takes a list of rows, a DataTable or a DataSet.")
            End If
        End Sub

        Friend Sub SetTable(ByVal name As String, ByVal rows As Object)
            If name Is Nothing OrElse name = "" Then name = "Table" & (TableNames.Count + 1).ToString()
            If Not TableData.ContainsKey(name) Then TableNames.Add(name)
            TableData(name) = rows
        End Sub

        Friend Shared Function RowTypeName(ByVal rows As Object) As String
            Dim t As Type = RowType(rows)
            If t Is Nothing Then Return ""
            Return t.FullName.Replace(".", "_").Replace("+", "_")
        End Function

        Friend Shared Function RowType(ByVal rows As Object) As Type
            For Each it As Type In rows.GetType().GetInterfaces()
                If it.IsGenericType AndAlso it.GetGenericTypeDefinition() Is GetType(IEnumerable(Of )) Then
                    Return it.GetGenericArguments()(0)
                End If
            Next
            For Each o As Object In CType(rows, IEnumerable)
                If o IsNot Nothing Then Return o.GetType()
            Next
            Return Nothing
        End Function

        Public ReadOnly Property Database As Database
            Get
                Return _database
            End Get
        End Property

        Public ReadOnly Property Subreports As Subreports
            Get
                Return _subreports
            End Get
        End Property

        Public ReadOnly Property ExportOptions As ExportOptions
            Get
                Return _exportOptions
            End Get
        End Property

        Public ReadOnly Property ReportDefinition As ReportDefinition
            Get
                Return _reportDefinition
            End Get
        End Property

        ' Every table of the report and of its sub-reports, as (title, rows) in the order given.
        Friend Function AllTables() As List(Of KeyValuePair(Of String, Object))
            Dim res As New List(Of KeyValuePair(Of String, Object))
            For Each n As String In TableNames
                res.Add(New KeyValuePair(Of String, Object)(n, TableData(n)))
            Next
            For Each sr As ReportDocument In _subreports.Documents
                For Each kv As KeyValuePair(Of String, Object) In sr.AllTables()
                    res.Add(New KeyValuePair(Of String, Object)(sr.ReportName & " / " & kv.Key, kv.Value))
                Next
            Next
            Return res
        End Function

        ' Excel, the one format the report forms ask for: an .xls workbook (NPOI's HSSF) whose sheet holds
        ' every table (the report's, then its sub-reports'): the table name, a row of column names and a
        ' row per row, numbers as numbers, with a blank row after each table.
        Public Sub Export()
            Dim disk As DiskFileDestinationOptions = TryCast(_exportOptions.DestinationOptions, DiskFileDestinationOptions)
            If _exportOptions.ExportDestinationType <> ExportDestinationType.DiskFile OrElse disk Is Nothing Then
                Throw New InvalidOperationException("Export needs a disk file destination.")
            End If
            If disk.DiskFileName Is Nothing OrElse disk.DiskFileName = "" Then
                Throw New InvalidOperationException("Export needs a disk file name.")
            End If
            If _exportOptions.ExportFormatType <> ExportFormatType.Excel Then
                Throw New InvalidOperationException("This stand-in exports only ExportFormatType.Excel.")
            End If
            Dim book As New HSSFWorkbook()
            Dim sheet As ISheet = book.CreateSheet("Sheet1")
            Dim r As Integer = 0
            For Each kv As KeyValuePair(Of String, Object) In AllTables()
                Dim t As RowTable = RowTable.FromRows(kv.Value)
                sheet.CreateRow(r).CreateCell(0).SetCellValue(kv.Key)
                r = r + 1
                Dim head As IRow = sheet.CreateRow(r)
                For c As Integer = 0 To t.Columns.Count - 1
                    head.CreateCell(c).SetCellValue(t.Columns(c))
                Next
                r = r + 1
                For Each v As Object() In t.Values
                    Dim row As IRow = sheet.CreateRow(r)
                    For c As Integer = 0 To v.Length - 1
                        If v(c) Is Nothing OrElse TypeOf v(c) Is DBNull Then Continue For
                        Select Case Type.GetTypeCode(v(c).GetType())
                            Case TypeCode.Byte, TypeCode.Int16, TypeCode.Int32, TypeCode.Int64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                                row.CreateCell(c).SetCellValue(Convert.ToDouble(v(c)))
                            Case Else
                                row.CreateCell(c).SetCellValue(RowTable.CellText(v(c)))
                        End Select
                    Next
                    r = r + 1
                Next
                r = r + 1
            Next
            Using fs As New FileStream(disk.DiskFileName, FileMode.Create, FileAccess.Write)
                book.Write(fs)
            End Using
            book.Close()
        End Sub
    End Class

    Public Class ReportClass
        Inherits ReportDocument

        Private _resourceName As String = ""
        Private _newGenerator As Boolean
        Private _fullResourceName As String = ""

        Public Sub New()
            MyBase.New()
        End Sub

        Public Overridable Property ResourceName As String
            Get
                Return _resourceName
            End Get
            Set(ByVal value As String)
                _resourceName = value
            End Set
        End Property

        Public Overridable Property NewGenerator As Boolean
            Get
                Return _newGenerator
            End Get
            Set(ByVal value As Boolean)
                _newGenerator = value
            End Set
        End Property

        Public Overridable Property FullResourceName As String
            Get
                Return _fullResourceName
            End Get
            Set(ByVal value As String)
                _fullResourceName = value
            End Set
        End Property
    End Class

    Public Class LoadSaveReportException
        Inherits Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class Database
        Private ReadOnly _tables As Tables

        Friend Sub New(ByVal owner As ReportDocument)
            _tables = New Tables(owner)
        End Sub

        Public ReadOnly Property Tables As Tables
            Get
                Return _tables
            End Get
        End Property
    End Class

    Public Class Tables
        Private ReadOnly _owner As ReportDocument

        Friend Sub New(ByVal owner As ReportDocument)
            _owner = owner
        End Sub

        Default Public ReadOnly Property Item(ByVal name As String) As Table
            Get
                Return New Table(_owner, name)
            End Get
        End Property
    End Class

    Public Class Table
        Private ReadOnly _owner As ReportDocument
        Private ReadOnly _name As String

        Friend Sub New(ByVal owner As ReportDocument, ByVal name As String)
            _owner = owner
            _name = name
        End Sub

        Public Sub SetDataSource(ByVal val As Object)
            If TypeOf val Is DataSet Then
                val = CType(val, DataSet).Tables(0)
            End If
            If val Is Nothing OrElse TypeOf val Is String OrElse Not TypeOf val Is IEnumerable AndAlso Not TypeOf val Is DataTable Then
                Throw New ArgumentException("SetDataSource takes a list of rows, a DataTable or a DataSet.")
            End If
            _owner.SetTable(_name, val)
        End Sub
    End Class

    ' Sub-report documents, keyed by name; one is made the first time its name is asked for.
    Public Class Subreports
        Private ReadOnly _owner As ReportDocument
        Private ReadOnly _names As New List(Of String)
        Private ReadOnly _docs As New Dictionary(Of String, ReportDocument)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(ByVal owner As ReportDocument)
            _owner = owner
        End Sub

        Default Public ReadOnly Property Item(ByVal name As String) As ReportDocument
            Get
                If Not _docs.ContainsKey(name) Then
                    Dim d As New ReportDocument
                    d.ReportName = name
                    _docs(name) = d
                    _names.Add(name)
                End If
                Return _docs(name)
            End Get
        End Property

        Friend ReadOnly Property Documents As List(Of ReportDocument)
            Get
                Dim res As New List(Of ReportDocument)
                For Each n As String In _names
                    res.Add(_docs(n))
                Next
                Return res
            End Get
        End Property

        Friend Sub Clear()
            _names.Clear()
            _docs.Clear()
        End Sub
    End Class

    Public Class ReportDefinition
        Private ReadOnly _sections As New Sections

        Public ReadOnly Property Sections As Sections
            Get
                Return _sections
            End Get
        End Property
    End Class

    ' The layout's sections are not read from the .rpt; a section object is made for each index asked for.
    Public Class Sections
        Private ReadOnly _items As New Dictionary(Of Integer, Section)

        Default Public ReadOnly Property Item(ByVal index As Integer) As Section
            Get
                If index < 0 Then Throw New ArgumentOutOfRangeException("index")
                If Not _items.ContainsKey(index) Then _items(index) = New Section("Section" & (index + 1).ToString())
                Return _items(index)
            End Get
        End Property
    End Class

    Public Class Section
        Private ReadOnly _name As String

        Friend Sub New(ByVal name As String)
            _name = name
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property
    End Class

    ' Rows of any source (a list of row objects, a DataTable) turned into column names and text cells.
    ' Row objects are read through their public properties (and public fields), in declaration order.
    Friend Class RowTable
        Public ReadOnly Columns As New List(Of String)
        Public ReadOnly ColumnTypes As New List(Of Type)
        Public ReadOnly Values As New List(Of Object())

        Public ReadOnly Property Rows As List(Of String())
            Get
                Dim res As New List(Of String())
                For Each v As Object() In Values
                    Dim s(v.Length - 1) As String
                    For i As Integer = 0 To v.Length - 1
                        s(i) = CellText(v(i))
                    Next
                    res.Add(s)
                Next
                Return res
            End Get
        End Property

        Public Shared Function CellText(ByVal v As Object) As String
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return ""
            If TypeOf v Is Byte() Then Return "[image, " & CType(v, Byte()).Length.ToString() & " bytes]"
            Return v.ToString().Replace(vbTab, " ").Replace(vbCr, " ").Replace(vbLf, " ")
        End Function

        Public Shared Function FromRows(ByVal rows As Object) As RowTable
            Dim t As New RowTable
            If rows Is Nothing Then Return t
            If TypeOf rows Is DataTable Then
                Dim dt As DataTable = CType(rows, DataTable)
                For Each c As DataColumn In dt.Columns
                    t.Columns.Add(c.ColumnName)
                    t.ColumnTypes.Add(c.DataType)
                Next
                For Each r As DataRow In dt.Rows
                    If r.RowState <> DataRowState.Deleted Then t.Values.Add(r.ItemArray)
                Next
                Return t
            End If
            Dim rt As Type = ReportDocument.RowType(rows)
            Dim members As New List(Of MemberInfo)
            If rt IsNot Nothing Then
                For Each p As PropertyInfo In rt.GetProperties(BindingFlags.Public Or BindingFlags.Instance)
                    If p.CanRead AndAlso p.GetIndexParameters().Length = 0 Then
                        members.Add(p)
                        t.Columns.Add(p.Name)
                        t.ColumnTypes.Add(p.PropertyType)
                    End If
                Next
                For Each f As FieldInfo In rt.GetFields(BindingFlags.Public Or BindingFlags.Instance)
                    members.Add(f)
                    t.Columns.Add(f.Name)
                    t.ColumnTypes.Add(f.FieldType)
                Next
            End If
            For Each o As Object In CType(rows, IEnumerable)
                Dim v(members.Count - 1) As Object
                For i As Integer = 0 To members.Count - 1
                    If o Is Nothing Then Continue For
                    If TypeOf members(i) Is PropertyInfo Then
                        v(i) = CType(members(i), PropertyInfo).GetValue(o, Nothing)
                    Else
                        v(i) = CType(members(i), FieldInfo).GetValue(o)
                    End If
                Next
                t.Values.Add(v)
            Next
            Return t
        End Function
    End Class

End Namespace
