' Stand-in for Microsoft.Office.Interop.Excel (the Excel host program's interop), written for this
' project. Only what the report forms call: Application (Visible, Workbooks, Quit), Workbooks.Open of
' a CSV text file, Workbook.SaveAs as an Excel 97-2003 .xls workbook (written with NPOI's HSSF) and
' Workbook.Close. There is no Excel process: Visible only records the value, and Open reads text files
' (CSV) only. Reading follows Excel's CSV rules: comma-separated, double quotes around a field that
' holds commas, quotes ("") or line breaks, the ANSI code page unless the file has a byte-order mark,
' and a cell that reads as a number is stored as a number.
'
' Application is made as a COM object (see ComApplication.vb), so that the forms'
' Marshal.ReleaseComObject(app) works on it as on the real Excel.

Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

Namespace Microsoft.Office.Interop.Excel

    Public Enum XlFileFormat
        xlWorkbookNormal = -4143
    End Enum

    Public Class Application
        Inherits ExcelComObject

        Private ReadOnly _workbooks As New Workbooks

        Shared Sub New()
            ExtensibleClassFactory.RegisterObjectCreationCallback(AddressOf ManagedUnknown.Create)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Property Visible As Boolean

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return _workbooks
            End Get
        End Property

        ' Closes the workbooks still open, without saving them.
        Public Sub Quit()
            For Each wb As Workbook In _workbooks.OpenBooks.ToArray()
                wb.Close(False)
            Next
        End Sub
    End Class

    Public Class Workbooks
        Friend ReadOnly OpenBooks As New List(Of Workbook)

        Public Function Open(ByVal Filename As String) As Workbook
            If Not File.Exists(Filename) Then
                Throw New COMException("'" & Filename & "' could not be found.", &H800A03EC)
            End If
            Dim wb As New Workbook(Me, Filename, ReadCsv(Filename))
            OpenBooks.Add(wb)
            Return wb
        End Function

        Private Shared Function ReadCsv(ByVal path As String) As List(Of List(Of String))
            Dim text As String
            Using sr As New StreamReader(path, Encoding.Default, True)
                text = sr.ReadToEnd()
            End Using
            Dim rows As New List(Of List(Of String))
            Dim row As New List(Of String)
            Dim cell As New StringBuilder
            Dim quoted As Boolean = False
            Dim i As Integer = 0
            While i < text.Length
                Dim c As Char = text(i)
                If quoted Then
                    If c = """"c Then
                        If i + 1 < text.Length AndAlso text(i + 1) = """"c Then
                            cell.Append(""""c)
                            i += 1
                        Else
                            quoted = False
                        End If
                    Else
                        cell.Append(c)
                    End If
                ElseIf c = """"c AndAlso cell.Length = 0 Then
                    quoted = True
                ElseIf c = ","c Then
                    row.Add(cell.ToString())
                    cell.Clear()
                ElseIf c = ControlChars.Cr OrElse c = ControlChars.Lf Then
                    If c = ControlChars.Cr AndAlso i + 1 < text.Length AndAlso text(i + 1) = ControlChars.Lf Then i += 1
                    row.Add(cell.ToString())
                    cell.Clear()
                    rows.Add(row)
                    row = New List(Of String)
                Else
                    cell.Append(c)
                End If
                i += 1
            End While
            If cell.Length > 0 OrElse row.Count > 0 Then
                row.Add(cell.ToString())
                rows.Add(row)
            End If
            Return rows
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly _owner As Workbooks
        Private ReadOnly _sheetName As String
        Private ReadOnly _cells As List(Of List(Of String))
        Private _path As String = ""
        Private _format As XlFileFormat = XlFileFormat.xlWorkbookNormal

        Friend Sub New(ByVal owner As Workbooks, ByVal path As String, ByVal cells As List(Of List(Of String)))
            _owner = owner
            _cells = cells
            ' Excel names the sheet of an opened CSV after the file (at most 31 characters).
            Dim n As String = System.IO.Path.GetFileNameWithoutExtension(path.Replace("\", "/"))
            For Each bad As Char In ":\/?*[]"
                n = n.Replace(bad, "_"c)
            Next
            If n.Length > 31 Then n = n.Substring(0, 31)
            If n = "" Then n = "Sheet1"
            _sheetName = n
        End Sub

        Public Sub SaveAs(ByVal Filename As Object, ByVal FileFormat As Object)
            Dim fmt As XlFileFormat = CType(FileFormat, XlFileFormat)
            If fmt <> XlFileFormat.xlWorkbookNormal Then
                Throw New COMException("This stand-in saves only xlWorkbookNormal (.xls) workbooks.", &H800A03EC)
            End If
            Write(CStr(Filename))
            _path = CStr(Filename)
            _format = fmt
        End Sub

        Private Sub Write(ByVal path As String)
            Dim book As New HSSFWorkbook()
            Dim sheet As ISheet = book.CreateSheet(_sheetName)
            For r As Integer = 0 To _cells.Count - 1
                Dim row As IRow = sheet.CreateRow(r)
                For c As Integer = 0 To _cells(r).Count - 1
                    Dim s As String = _cells(r)(c)
                    If s = "" Then Continue For
                    Dim cell As ICell = row.CreateCell(c)
                    Dim d As Double
                    If IsNumber(s, d) Then
                        cell.SetCellValue(d)
                    Else
                        cell.SetCellValue(s)
                    End If
                Next
            Next
            Using fs As New FileStream(path, FileMode.Create, FileAccess.Write)
                book.Write(fs)
            End Using
            book.Close()
        End Sub

        ' A number written the plain way (no leading zeros, which Excel would drop, so codes stay text).
        Private Shared Function IsNumber(ByVal s As String, ByRef d As Double) As Boolean
            Dim t As String = s.Trim()
            If t = "" OrElse t.Length > 15 Then Return False
            If Not Double.TryParse(t, NumberStyles.AllowLeadingSign Or NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture, d) Then Return False
            Dim digits As String = t.TrimStart("-"c, "+"c)
            If digits.Length > 1 AndAlso digits(0) = "0"c AndAlso digits(1) <> "."c Then Return False
            Return True
        End Function

        ' SaveChanges True writes the workbook again to the file it was last saved as.
        Public Sub Close(ByVal SaveChanges As Object)
            If SaveChanges IsNot Nothing AndAlso CBool(SaveChanges) AndAlso _path <> "" Then
                SaveAs(_path, _format)
            End If
            _owner.OpenBooks.Remove(Me)
        End Sub
    End Class

End Namespace
