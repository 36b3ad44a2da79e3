''' <summary>
''' Grids under Mono's WinForms, where the program runs.
''' </summary>
Module modGrid
    ''' <summary>
    ''' Scrolls grids back to their first column before their columns are cleared. Mono's
    ''' DataGridView paints from the column it was scrolled to (its first_col_index) and keeps that
    ''' index when the columns are cleared, so a grid scrolled sideways ends the program with an
    ''' ArgumentOutOfRangeException at its next paint with fewer columns. The .NET grid has no such
    ''' field and is left as it is.
    ''' </summary>
    Public Sub ScrollToFirstColumn(ByVal ParamArray grids() As DataGridView)
        Dim fi = GetType(DataGridView).GetField("first_col_index", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If fi Is Nothing Then Return
        For Each g In grids
            fi.SetValue(g, 0)
            g.Controls.OfType(Of HScrollBar)().First().Value = 0
        Next
    End Sub
End Module
