' Clears the import grids when the document type changes, and fills header and detail cells from
' callsign and shipagent lookups as the user edits cells in the header grid. Which cells are read
' and written depends on the text in cbDoctype and on the edited column index. Each lookup opens a
' connection into the shared modGParam.SqlConn, runs a query built by Conn.SelectDataset and
' closes the connection again. Three helper functions turn container length and height text into
' single-character codes and back; the width helper supplies the W argument the height helper
' needs.
Imports System.Data.SqlClient
Partial Public Class frmImportData
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Unbinds all three grids and resets their scroll position through ScrollToFirstColumn before
    ''' dropping the columns, so the next data load builds its columns from nothing.
    ''' </summary>
    Private Sub emtryGrid()
        dghead.DataSource = Nothing
        dgdetail.DataSource = Nothing
        dgsdetail.DataSource = Nothing

        ScrollToFirstColumn(dghead, dgdetail, dgsdetail)
        dghead.Columns.Clear()
        dgdetail.Columns.Clear()
        dgsdetail.Columns.Clear()

    End Sub

    ''' <summary>
    ''' The column indexes used in the CellValueChanged handler differ by document type, so a new
    ''' type starts from empty grids.
    ''' </summary>
    Private Sub cbDoctype_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDoctype.SelectionChangeCommitted
        emtryGrid()
    End Sub

    Private Sub dghead_CellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dghead.CellLeave

    End Sub

    ''' <summary>
    ''' Only row 0 of dghead is read or written, so the header is treated as a single row. Writing a
    ''' cell here raises this event again for that cell. For CUSREP, filling cell 2 from the
    ''' callsign lookup therefore also runs the column 2 branch, which fetches the branch by tax_id.
    ''' </summary>
    Private Sub dghead_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dghead.CellValueChanged
        If cbDoctype.Text = "CUSREP" Then
            If e.ColumnIndex = 0 Then
                Dim shipagent_code As String = ""

                modGParam.SqlConn = Conn.OpenConnection(modGParam.StrConn)
                ' Keeps this connection in its own variable because the nested event raised by
                ' writing cell 2 reassigns and closes modGParam.SqlConn. The close below must
                ' still reach the connection opened here.
                Dim headConn = modGParam.SqlConn
                ' Single quotes are doubled so that a value containing an apostrophe stays inside
                ' the SQL literal. ds and dt here are the form-level fields, because the locals of
                ' the same name are declared only inside the If block below.
                ds = Conn.SelectDataset("Select * from callsign Where callsign = '" & Replace(Convert.ToString(dghead.Rows(0).Cells(0).Value), "'", "''") & "'", "callsign", modGParam.SqlConn)
                dt = ds.Tables("callsign")

                If dt.Rows.Count > 0 Then

                    ' Cells 9, 10 and 11 take dwt, nrt and grt from the first matching callsign
                    ' row. If no row matches, they keep their old values.
                    dghead.Rows(0).Cells(9).Value = Me.dt.Rows(0).Item("dwt").ToString
                    dghead.Rows(0).Cells(10).Value = Me.dt.Rows(0).Item("nrt").ToString
                    dghead.Rows(0).Cells(11).Value = Me.dt.Rows(0).Item("grt").ToString

                    shipagent_code = Me.dt.Rows(0).Item("shipagent_code").ToString

                    ' From here on, ds and dt are locals that shadow the form fields, which is why
                    ' the lines above use Me.dt.
                    Dim ds As New DataSet
                    Dim dt As New DataTable
                    Dim strqry As String

                    strqry = " Select * from shipagent where shipagent_code = '" & Replace(shipagent_code, "'", "''") & "'"
                    ds = Conn.SelectDataset(strqry, "shipagent", modGParam.SqlConn)
                    dt = ds.Tables("shipagent")

                    ' If several shipagent rows match, the last one wins. A blank tax_id clears
                    ' cells 2 and 3 rather than leaving the values of an earlier agent.
                    For Each row In dt.Rows
                        If Trim(row("tax_id").ToString) <> "" Then
                            dghead.Rows(0).Cells(2).Value = row("tax_id").ToString
                            dghead.Rows(0).Cells(3).Value = row("shipagent_branch").ToString
                        Else
                            dghead.Rows(0).Cells(2).Value = ""
                            dghead.Rows(0).Cells(3).Value = ""
                        End If
                    Next
                End If
                Conn.CloseConnection(headConn)

            ElseIf e.ColumnIndex = 2 Then
                modGParam.SqlConn = Conn.OpenConnection(modGParam.StrConn)
                Dim ds As New DataSet
                Dim dt As New DataTable
                Dim strqry As String

                strqry = " Select * from shipagent where tax_id = '" & Replace(Convert.ToString(dghead.Rows(0).Cells(2).Value), "'", "''") & "'"
                ds = Conn.SelectDataset(strqry, "shipagent", modGParam.SqlConn)
                dt = ds.Tables("shipagent")

                For Each row In dt.Rows
                    dghead.Rows(0).Cells(3).Value = row("shipagent_branch").ToString
                Next
                Conn.CloseConnection(modGParam.SqlConn)

            End If
        End If

        ' SAOPER has two tax id columns, 4 and 6, and each fills the branch cell to its right, 5
        ' and 7.
        If cbDoctype.Text = "SAOPER" Then
            If e.ColumnIndex = 4 Then
                modGParam.SqlConn = Conn.OpenConnection(modGParam.StrConn)
                Dim ds As New DataSet
                Dim dt As New DataTable
                Dim strqry As String

                strqry = " Select * from shipagent where tax_id = '" & Replace(Convert.ToString(dghead.Rows(0).Cells(4).Value), "'", "''") & "'"
                ds = Conn.SelectDataset(strqry, "shipagent", modGParam.SqlConn)
                dt = ds.Tables("shipagent")

                For Each row In dt.Rows
                    dghead.Rows(0).Cells(5).Value = row("shipagent_branch").ToString
                Next
                Conn.CloseConnection(modGParam.SqlConn)

            ElseIf e.ColumnIndex = 6 Then
                modGParam.SqlConn = Conn.OpenConnection(modGParam.StrConn)
                Dim ds As New DataSet
                Dim dt As New DataTable
                Dim strqry As String

                strqry = " Select * from shipagent where tax_id = '" & Replace(Convert.ToString(dghead.Rows(0).Cells(6).Value), "'", "''") & "'"
                ds = Conn.SelectDataset(strqry, "shipagent", modGParam.SqlConn)
                dt = ds.Tables("shipagent")

                For Each row In dt.Rows
                    dghead.Rows(0).Cells(7).Value = row("shipagent_branch").ToString
                Next
                Conn.CloseConnection(modGParam.SqlConn)

            End If
        End If

        ' MMAN repeats the SAOPER lookups and also stores the agent code, in cell 11 for column 4
        ' and in cell 12 for column 6.
        If cbDoctype.Text = "MMAN" Then
            If e.ColumnIndex = 4 Then
                modGParam.SqlConn = Conn.OpenConnection(modGParam.StrConn)
                Dim ds As New DataSet
                Dim dt As New DataTable
                Dim strqry As String

                strqry = " Select * from shipagent where tax_id = '" & Replace(Convert.ToString(dghead.Rows(0).Cells(4).Value), "'", "''") & "'"
                ds = Conn.SelectDataset(strqry, "shipagent", modGParam.SqlConn)
                dt = ds.Tables("shipagent")

                For Each row In dt.Rows
                    dghead.Rows(0).Cells(5).Value = row("shipagent_branch").ToString
                    dghead.Rows(0).Cells(11).Value = row("shipagent_code").ToString
                Next
                Conn.CloseConnection(modGParam.SqlConn)

            ElseIf e.ColumnIndex = 6 Then
                modGParam.SqlConn = Conn.OpenConnection(modGParam.StrConn)
                Dim ds As New DataSet
                Dim dt As New DataTable
                Dim strqry As String

                strqry = " Select * from shipagent where tax_id = '" & Replace(Convert.ToString(dghead.Rows(0).Cells(6).Value), "'", "''") & "'"
                ds = Conn.SelectDataset(strqry, "shipagent", modGParam.SqlConn)
                dt = ds.Tables("shipagent")

                For Each row In dt.Rows
                    dghead.Rows(0).Cells(7).Value = row("shipagent_branch").ToString
                    dghead.Rows(0).Cells(12).Value = row("shipagent_code").ToString

                Next
                Conn.CloseConnection(modGParam.SqlConn)

            ElseIf e.ColumnIndex = 10 Then
                ' Copies the header value of column 10 into detail column 8 of each detail row
                ' whose cell is DBNull or empty. Detail values that are already filled are kept,
                ' so a later edit of the header does not overwrite them.
                For Idx As Integer = 0 To dgdetail.RowCount - 1 Step 1
                    If IsDBNull(dgdetail.Rows(Idx).Cells(8).Value) Then
                        dgdetail.Rows(Idx).Cells(8).Value = dghead.Rows(0).Cells(e.ColumnIndex).Value

                    ElseIf dgdetail.Rows(Idx).Cells(8).Value = "" Then
                        dgdetail.Rows(Idx).Cells(8).Value = dghead.Rows(0).Cells(e.ColumnIndex).Value

                    End If
                Next Idx

            End If

        ElseIf cbDoctype.Text = "CLIS" Then
            If e.ColumnIndex = 4 Then
                modGParam.SqlConn = Conn.OpenConnection(modGParam.StrConn)
                Dim ds As New DataSet
                Dim dt As New DataTable
                Dim strqry As String

                strqry = " Select * from shipagent where tax_id = '" & Replace(Convert.ToString(dghead.Rows(0).Cells(4).Value), "'", "''") & "'"
                ds = Conn.SelectDataset(strqry, "shipagent", modGParam.SqlConn)
                dt = ds.Tables("shipagent")

                For Each row In dt.Rows
                    dghead.Rows(0).Cells(5).Value = row("shipagent_branch").ToString
                    ' For CLIS, the agent code goes to cell 9, next to the branch in cell 5.
                    dghead.Rows(0).Cells(9).Value = row("shipagent_code").ToString
                Next
                Conn.CloseConnection(modGParam.SqlConn)

            ElseIf e.ColumnIndex = 8 Then
                ' A connection is opened and closed for each detail row. Only rows whose column 1
                ' is DBNull or empty receive the header tax id from column 8. Those rows also get
                ' the matching shipagent_code in column 32. If no agent matches, column 32 keeps
                ' its value.
                For Idx As Integer = 0 To dgdetail.RowCount - 1 Step 1
                    modGParam.SqlConn = Conn.OpenConnection(modGParam.StrConn)
                    Dim ds As New DataSet
                    Dim dt As New DataTable
                    Dim strqry As String = ""
                    If IsDBNull(dgdetail.Rows(Idx).Cells(1).Value) Then
                        dgdetail.Rows(Idx).Cells(1).Value = dghead.Rows(0).Cells(e.ColumnIndex).Value

                        strqry = " Select * from shipagent where tax_id = '" & Replace(Convert.ToString(dghead.Rows(0).Cells(e.ColumnIndex).Value), "'", "''") & "'"
                        ds = Conn.SelectDataset(strqry, "agent", modGParam.SqlConn)
                        dt = ds.Tables("agent")

                        For Each row In dt.Rows
                            dgdetail.Rows(Idx).Cells(32).Value = row("shipagent_code").ToString
                        Next

                    ElseIf dgdetail.Rows(Idx).Cells(1).Value = "" Then
                        dgdetail.Rows(Idx).Cells(1).Value = dghead.Rows(0).Cells(e.ColumnIndex).Value

                        strqry = " Select * from shipagent where tax_id = '" & Replace(Convert.ToString(dghead.Rows(0).Cells(e.ColumnIndex).Value), "'", "''") & "'"
                        ds = Conn.SelectDataset(strqry, "agent", modGParam.SqlConn)
                        dt = ds.Tables("agent")

                        For Each row In dt.Rows
                            dgdetail.Rows(Idx).Cells(32).Value = row("shipagent_code").ToString
                        Next

                    End If
                    Conn.CloseConnection(modGParam.SqlConn)

                Next Idx

            End If
        End If
    End Sub

    ''' <summary>
    ''' With scase "1", converts length text to a one-character code; any other scase converts a
    ''' code back to text. For example, "24'6''" with "1" gives "C", and "C" with "0" gives
    ''' "24'6''". Input that matches no case returns "".
    ''' </summary>
    Private Function conLenToCode(ByVal len As String, ByVal scase As String) As String
        conLenToCode = ""
        If scase = "1" Then
            Select Case len
                Case "10'" : conLenToCode = "1"
                Case "20'" : conLenToCode = "2"
                Case "30'" : conLenToCode = "3"
                Case "40'" : conLenToCode = "4"
                Case "24'" : conLenToCode = "B"
                Case "24'6''" : conLenToCode = "C"
                Case "41'" : conLenToCode = "G"
                Case "43'" : conLenToCode = "H"
                Case "45'" : conLenToCode = "L"
                Case "48'" : conLenToCode = "M"
                Case "49'" : conLenToCode = "N"
            End Select
        Else
            Select Case len
                Case "1" : conLenToCode = "10'"
                Case "2" : conLenToCode = "20'"
                Case "3" : conLenToCode = "30'"
                Case "4" : conLenToCode = "40'"
                Case "B" : conLenToCode = "24'"
                Case "C" : conLenToCode = "24'6''"
                Case "G" : conLenToCode = "41'"
                Case "H" : conLenToCode = "43'"
                Case "L" : conLenToCode = "45'"
                Case "M" : conLenToCode = "48'"
                Case "N" : conLenToCode = "49'"
            End Select
        End If


    End Function

    ''' <summary>
    ''' With scase "1", the result depends on both height text and W. For example, "9'6''" with W
    ''' "8" gives "5", and with any other W it gives "E". "8'", "4'3''" and "&lt;=4'" give a code
    ''' only when W is "8" and return "" otherwise. In reverse, the letter codes C to F and 2, 4, 5,
    ''' 6 map to text regardless of W, while "0", "8" and "9" need W "8".
    ''' </summary>
    Private Function conHighToCode(ByVal H As String, ByVal W As String, ByVal scase As String) As String
        conHighToCode = ""
        If scase = "1" Then
            Select Case H
                Case "8'" : If W = "8" Then conHighToCode = "0"
                Case "8'6''" : If W = "8" Then conHighToCode = "2" Else conHighToCode = "C"
                Case "9'" : If W = "8" Then conHighToCode = "4" Else conHighToCode = "D"
                Case "9'6''" : If W = "8" Then conHighToCode = "5" Else conHighToCode = "E"
                Case ">9'6''" : If W = "8" Then conHighToCode = "6" Else conHighToCode = "F"
                Case "4'3''" : If W = "8" Then conHighToCode = "8"
                Case "<=4'" : If W = "8" Then conHighToCode = "9"
            End Select
        Else
            Select Case H
                Case "0" : If W = "8" Then conHighToCode = "8'"
                Case "2", "C" : conHighToCode = "8'6''"
                Case "4", "D" : conHighToCode = "9'"
                Case "5", "E" : conHighToCode = "9'6''"
                Case "6", "F" : conHighToCode = ">9'6''"
                Case "8" : If W = "8" Then conHighToCode = "4'3''"
                Case "9" : If W = "8" Then conHighToCode = "<=4'"
            End Select
        End If


    End Function

    ''' <summary>
    ''' Derives the W value from a height code: the digit codes give "8", and the letter codes C to
    ''' F, as well as any unknown code, give "". That matches how conHighToCode tells the two
    ''' families apart. For example, code "E" gives W "", and conHighToCode("9'6''", "", "1")
    ''' returns "E" again.
    ''' </summary>
    Private Function conWToCode(ByVal H As String) As String
        conWToCode = ""
        Select Case H
            Case "0", "2", "4", "5", "6", "8", "9" : conWToCode = "8"
            Case "C", "D", "E", "F" : conWToCode = ""
        End Select
    End Function

End Class
