' Stand-in for CrystalDecisions.Windows.Forms.CrystalReportViewer (Crystal Reports runtime), written
' for this project. It does not draw the report's layout: it shows the rows handed to the report that
' ReportSource is set to, one read-only grid per table (the report's tables, then its sub-reports'),
' in tabs, so a person can read them. Images (Byte() cells, e.g. a barcode) are shown as pictures.
' The page members page through the rows, PageRows rows to a page; Zoom scales the font;
' PrintReport prints the rows as text through PrintDocument (nothing happens on a machine without a
' printer); RefreshReport reads the report's rows again. The Show*/Display* switches are plain
' properties, since this viewer has no toolbar of its own.

Imports System.Collections.Generic
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine

Namespace CrystalDecisions.Windows.Forms

    Public Class CrystalReportViewer
        Inherits UserControl

        Public Const PageRows As Integer = 50

        Private ReadOnly _tabs As New TabControl
        Private _reportSource As Object
        Private _tables As New List(Of KeyValuePair(Of String, RowTable))
        Private _page As Integer = 1
        Private _zoom As Integer = 100
        Private ReadOnly _baseFontSize As Single
        Private _printLines As List(Of String)
        Private _printLine As Integer

        Public Sub New()
            MyBase.New()
            _baseFontSize = Me.Font.Size
            _tabs.Dock = DockStyle.Fill
            Me.Controls.Add(_tabs)
        End Sub

        ''' <summary>
        ''' These switches, ActiveViewIndex and the two selection formulas are only stored here and
        ''' nothing reads them, whereas the Crystal Reports viewer uses them to show or hide its
        ''' toolbar, group tree and buttons and to filter the records it shows.
        ''' </summary>
        Public Property ActiveViewIndex As Integer
        Public Property DisplayBackgroundEdge As Boolean = True
        Public Property DisplayGroupTree As Boolean = True
        Public Property DisplayToolbar As Boolean = True
        Public Property SelectionFormula As String = ""
        Public Property ViewTimeSelectionFormula As String = ""
        Public Property ShowCloseButton As Boolean = True
        Public Property ShowExportButton As Boolean = True
        Public Property ShowGotoPageButton As Boolean = True
        Public Property ShowGroupTreeButton As Boolean = True
        Public Property ShowPageNavigateButtons As Boolean = True
        Public Property ShowPrintButton As Boolean = True
        Public Property ShowRefreshButton As Boolean = True
        Public Property ShowTextSearchButton As Boolean = True
        Public Property ShowZoomButton As Boolean = True

        Public Property ReportSource As Object
            Get
                Return _reportSource
            End Get
            Set(ByVal value As Object)
                _reportSource = value
                _page = 1
                LoadRows()
            End Set
        End Property

        ' Reads the rows of the report and its sub-reports again.
        Private Sub LoadRows()
            _tables = New List(Of KeyValuePair(Of String, RowTable))
            Dim rd As ReportDocument = TryCast(_reportSource, ReportDocument)
            If rd IsNot Nothing Then
                For Each kv As KeyValuePair(Of String, Object) In rd.AllTables()
                    _tables.Add(New KeyValuePair(Of String, RowTable)(kv.Key, RowTable.FromRows(kv.Value)))
                Next
            End If
            If _page > PageCount() Then _page = PageCount()
            ShowRows()
        End Sub

        Private Function PageCount() As Integer
            Dim n As Integer = 1
            For Each kv As KeyValuePair(Of String, RowTable) In _tables
                Dim p As Integer = (kv.Value.Values.Count + PageRows - 1) \ PageRows
                If p > n Then n = p
            Next
            Return n
        End Function

        ' One tab per table, each with a read-only grid of the rows of the current page.
        Private Sub ShowRows()
            Dim selected As Integer = _tabs.SelectedIndex
            _tabs.SuspendLayout()
            For Each tp As TabPage In _tabs.TabPages
                For Each c As Control In tp.Controls
                    c.Dispose()
                Next
            Next
            _tabs.TabPages.Clear()
            For Each kv As KeyValuePair(Of String, RowTable) In _tables
                Dim tp As New TabPage(kv.Key)
                Dim grid As New DataGridView
                grid.Dock = DockStyle.Fill
                grid.ReadOnly = True
                grid.AllowUserToAddRows = False
                grid.AllowUserToDeleteRows = False
                grid.RowHeadersVisible = False
                grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                grid.Font = New Font(Me.Font.FontFamily, _baseFontSize * _zoom / 100.0F)
                Dim t As RowTable = kv.Value
                For i As Integer = 0 To t.Columns.Count - 1
                    Dim col As DataGridViewColumn
                    If t.ColumnTypes(i) Is GetType(Byte()) Then
                        col = New DataGridViewImageColumn()
                    Else
                        col = New DataGridViewTextBoxColumn()
                    End If
                    col.Name = t.Columns(i)
                    col.HeaderText = t.Columns(i)
                    col.SortMode = DataGridViewColumnSortMode.NotSortable
                    grid.Columns.Add(col)
                Next
                Dim first As Integer = (_page - 1) * PageRows
                For r As Integer = first To Math.Min(first + PageRows, t.Values.Count) - 1
                    Dim v As Object() = t.Values(r)
                    Dim cells(v.Length - 1) As Object
                    Dim imageHeight As Integer = 0
                    For i As Integer = 0 To v.Length - 1
                        If t.ColumnTypes(i) Is GetType(Byte()) Then
                            Dim img As Image = ToImage(TryCast(v(i), Byte()))
                            If img IsNot Nothing Then imageHeight = Math.Max(imageHeight, img.Height)
                            cells(i) = img
                        Else
                            cells(i) = RowTable.CellText(v(i))
                        End If
                    Next
                    If cells.Length > 0 Then
                        Dim idx As Integer = grid.Rows.Add(cells)
                        If imageHeight + 4 > grid.Rows(idx).Height Then grid.Rows(idx).Height = imageHeight + 4
                    End If
                Next
                tp.Controls.Add(grid)
                _tabs.TabPages.Add(tp)
            Next
            If selected >= 0 AndAlso selected < _tabs.TabPages.Count Then _tabs.SelectedIndex = selected
            _tabs.ResumeLayout()
        End Sub

        Private Shared Function ToImage(ByVal b As Byte()) As Image
            If b Is Nothing OrElse b.Length = 0 Then Return Nothing
            Try
                Using ms As New MemoryStream(b)
                    Return New Bitmap(Image.FromStream(ms))
                End Using
            Catch ex As ArgumentException
                Return Nothing
            End Try
        End Function

        Public Function GetCurrentPageNumber() As Integer
            Return _page
        End Function

        Public Sub ShowFirstPage()
            ShowNthPage(1)
        End Sub

        Public Sub ShowPreviousPage()
            ShowNthPage(_page - 1)
        End Sub

        Public Sub ShowNextPage()
            ShowNthPage(_page + 1)
        End Sub

        Public Sub ShowLastPage()
            ShowNthPage(PageCount())
        End Sub

        Public Sub ShowNthPage(ByVal pageNumber As Integer)
            Dim n As Integer = Math.Max(1, Math.Min(pageNumber, PageCount()))
            If n <> _page Then
                _page = n
                ShowRows()
            End If
        End Sub

        ''' <summary>
        ''' Any positive value is taken as a percentage of the font size here, whereas the Crystal
        ''' Reports viewer treats 1 as fit to page width and 2 as whole page, so Zoom(1) here
        ''' shrinks the text to 1 percent.
        ''' </summary>
        Public Sub Zoom(ByVal zoomLevel As Integer)
            If zoomLevel <= 0 Then Return
            _zoom = zoomLevel
            ShowRows()
        End Sub

        Public Sub RefreshReport()
            LoadRows()
        End Sub

        ' Prints every row of every table as tab-separated text lines.
        Public Sub PrintReport()
            ' Prints straight away on the default printer, or does nothing when no printer is
            ' installed, whereas the Crystal Reports viewer's PrintReport first shows a print
            ' dialog.
            If PrinterSettings.InstalledPrinters.Count = 0 Then Return
            _printLines = New List(Of String)
            For Each kv As KeyValuePair(Of String, RowTable) In _tables
                _printLines.Add(kv.Key)
                _printLines.Add(String.Join(vbTab, kv.Value.Columns.ToArray()))
                For Each r As String() In kv.Value.Rows
                    _printLines.Add(String.Join(vbTab, r))
                Next
                _printLines.Add("")
            Next
            _printLine = 0
            Using pd As New PrintDocument
                AddHandler pd.PrintPage, AddressOf PrintPage
                Try
                    pd.Print()
                Catch ex As InvalidPrinterException
                    ' no usable printer: nothing is printed
                End Try
            End Using
        End Sub

        Private Sub PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
            Using f As New Font(FontFamily.GenericMonospace, 8)
                Dim y As Single = e.MarginBounds.Top
                Dim h As Single = f.GetHeight(e.Graphics)
                While _printLine < _printLines.Count AndAlso y + h <= e.MarginBounds.Bottom
                    e.Graphics.DrawString(_printLines(_printLine), f, Brushes.Black, e.MarginBounds.Left, y)
                    y += h
                    _printLine += 1
                End While
            End Using
            e.HasMorePages = _printLine < _printLines.Count
        End Sub

    End Class

End Namespace
