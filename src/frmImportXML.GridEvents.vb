' Looks up ship, agent and branch details in the database as header cells are edited, and
' translates container size labels to and from short codes. Which header cells trigger a lookup
' depends on the document type chosen in cbDoctype, so emtryGrid wipes all three grids whenever
' that choice changes. The cell-change handler always reads and writes row 0 of dghead, whatever
' row was edited. Writing a header cell from code raises the same handler again, so one lookup can
' chain into another. Each lookup opens its own connection through Conn and closes it before the
' branch ends.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports

Partial Public Class frmImportXML
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Unbinds all three grids before clearing their columns, so the next document type starts with
    ''' no leftover rows or column layout.
    ''' </summary>
    Private Sub emtryGrid()
        Me.dghead.DataSource = Nothing
        Me.dgdetail.DataSource = Nothing
        Me.dgsdetail.DataSource = Nothing
        ScrollToFirstColumn(dghead, dgdetail, dgsdetail)
        Me.dghead.Columns.Clear()
        Me.dgdetail.Columns.Clear()
        Me.dgsdetail.Columns.Clear()
    End Sub
    ''' <summary>
    ''' Column positions in dghead mean different fields for each document type, so a committed
    ''' change of type discards whatever the grids currently show.
    ''' </summary>
    Private Sub cbDoctype_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDoctype.SelectionChangeCommitted
        Call emtryGrid()
    End Sub
    Private Sub dghead_CellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dghead.CellLeave
    End Sub

    ''' <summary>
    ''' Dispatches on the document type text and the edited column, but always works on dghead row
    ''' 0, which the code treats as the single header record. Cells filled here raise this handler
    ''' again; for CUSREP, filling cell 2 re-enters the column 2 branch.
    ''' </summary>
    Private Sub dghead_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dghead.CellValueChanged
        If cbDoctype.Text = "CUSREP" Then 'เรือเข้า
            If e.ColumnIndex = 0 Then '1=1
                Dim shipagent_code As String = ""
                SqlConn = Conn.OpenConnection(StrConn)
                ' Keeps its own handle on the connection opened here, because the nested column 2
                ' call reassigns SqlConn and closes its own connection. Closing callsignConn
                ' afterwards closes the right one.
                Dim callsignConn = SqlConn
                ' Doubling single quotes keeps a call sign containing an apostrophe inside the SQL
                ' string literal.
                ds = Conn.SelectDataset("Select * from callsign Where callsign = '" & Convert.ToString(dghead.Rows(0).Cells(0).Value).Replace("'", "''") & "'", "callsign", SqlConn)
                dt = ds.Tables("callsign")
                ' When the call sign is not found, the tonnage and agent cells keep their previous
                ' values.
                If dt.Rows.Count > 0 Then
                    dghead.Rows(0).Cells(9).Value = dt.Rows(0).Item("dwt").ToString
                    dghead.Rows(0).Cells(10).Value = dt.Rows(0).Item("nrt").ToString
                    dghead.Rows(0).Cells(11).Value = dt.Rows(0).Item("grt").ToString
                    shipagent_code = dt.Rows(0).Item("shipagent_code").ToString

                    Dim dsagent As New DataSet
                    Dim dtagent As New DataTable
                    Dim sqlagent As String

                    sqlagent = " Select * from shipagent where shipagent_code = '" & shipagent_code.Replace("'", "''") & "'"
                    dsagent = Conn.SelectDataset(sqlagent, "shipagent", SqlConn)
                    dtagent = dsagent.Tables("shipagent")

                    ' Every matching agent row is written, so the last one wins. An agent with a
                    ' blank tax id clears cells 2 and 3 rather than leaving stale values.
                    For Each row As Object In dtagent.Rows
                        If Trim(row("tax_id").ToString) <> "" Then
                            dghead.Rows(0).Cells(2).Value = row("tax_id").ToString
                            dghead.Rows(0).Cells(3).Value = row("shipagent_branch").ToString
                        Else
                            dghead.Rows(0).Cells(2).Value = ""
                            dghead.Rows(0).Cells(3).Value = ""
                        End If
                    Next
                End If
                Conn.CloseConnection(callsignConn)
            ElseIf e.ColumnIndex = 2 Then
                SqlConn = Conn.OpenConnection(StrConn)
                Dim dsagent As New DataSet
                Dim dtagent As New DataTable
                Dim sqlagent As String

                ' Runs for a manual edit of the tax id and also when the call sign lookup above
                ' fills cell 2. If no agent has this tax id, cell 3 is left as it was.
                sqlagent = " Select * from shipagent where tax_id = '" & Convert.ToString(dghead.Rows(0).Cells(2).Value).Replace("'", "''") & "'"
                dsagent = Conn.SelectDataset(sqlagent, "shipagent", SqlConn)
                dtagent = dsagent.Tables("shipagent")

                For Each row As Object In dtagent.Rows
                    dghead.Rows(0).Cells(3).Value = row("shipagent_branch").ToString
                Next
                Conn.CloseConnection(SqlConn)
            End If
        End If

        ' For SAOPER, two tax id columns (4 and 6) each fill the branch cell just to their right
        ' (5 and 7).
        If cbDoctype.Text = "SAOPER" Then 'เรือออก
            If e.ColumnIndex = 4 Then '4=4
                SqlConn = Conn.OpenConnection(StrConn)
                Dim dsagent As New DataSet
                Dim dtagent As New DataTable
                Dim sqlagent As String

                sqlagent = " Select * from shipagent where tax_id = '" & Convert.ToString(dghead.Rows(0).Cells(4).Value).Replace("'", "''") & "'"
                dsagent = Conn.SelectDataset(sqlagent, "shipagent", SqlConn)
                dtagent = dsagent.Tables("shipagent")

                For Each row As Object In dtagent.Rows
                    dghead.Rows(0).Cells(5).Value = row("shipagent_branch").ToString
                Next
                Conn.CloseConnection(SqlConn)
            ElseIf e.ColumnIndex = 6 Then '6=2    
                SqlConn = Conn.OpenConnection(StrConn)
                Dim dsagent As New DataSet
                Dim dtagent As New DataTable
                Dim sqlagent As String

                sqlagent = " Select * from shipagent where tax_id = '" & Convert.ToString(dghead.Rows(0).Cells(6).Value).Replace("'", "''") & "'"
                dsagent = Conn.SelectDataset(sqlagent, "shipagent", SqlConn)
                dtagent = dsagent.Tables("shipagent")

                For Each row As Object In dtagent.Rows
                    dghead.Rows(0).Cells(7).Value = row("shipagent_branch").ToString
                Next
                Conn.CloseConnection(SqlConn)
            End If
        End If

        ' MMAN repeats the SAOPER pairing, but also stores the matched agent code: column 4 feeds
        ' cell 11 and column 6 feeds cell 12.
        If cbDoctype.Text = "MMAN" Then 'บิลลอย Manifest
            If e.ColumnIndex = 4 Then
                SqlConn = Conn.OpenConnection(StrConn)
                Dim dsagent As New DataSet
                Dim dtagent As New DataTable
                Dim sqlagent As String

                sqlagent = " Select * from shipagent where tax_id = '" & Convert.ToString(dghead.Rows(0).Cells(4).Value).Replace("'", "''") & "'"
                dsagent = Conn.SelectDataset(sqlagent, "shipagent", SqlConn)
                dtagent = dsagent.Tables("shipagent")

                For Each row As Object In dtagent.Rows
                    dghead.Rows(0).Cells(5).Value = row("shipagent_branch").ToString
                    dghead.Rows(0).Cells(11).Value = row("shipagent_code").ToString
                Next
                Conn.CloseConnection(SqlConn)
            ElseIf e.ColumnIndex = 6 Then
                SqlConn = Conn.OpenConnection(StrConn)
                Dim dsagent As New DataSet
                Dim dtagent As New DataTable
                Dim sqlagent As String

                sqlagent = " Select * from shipagent where tax_id = '" & Convert.ToString(dghead.Rows(0).Cells(6).Value).Replace("'", "''") & "'"
                dsagent = Conn.SelectDataset(sqlagent, "shipagent", SqlConn)
                dtagent = dsagent.Tables("shipagent")

                For Each row As Object In dtagent.Rows
                    dghead.Rows(0).Cells(7).Value = row("shipagent_branch").ToString
                    dghead.Rows(0).Cells(12).Value = row("shipagent_code").ToString
                Next
                Conn.CloseConnection(SqlConn)
            ElseIf e.ColumnIndex = 10 Then
                ' Editing header column 10 copies its value down to detail column 8, but only for
                ' detail rows where that cell is DBNull or an empty string. Rows that already hold
                ' a value keep it.
                For I As Integer = 0 To dgdetail.RowCount - 1
                    If IsDBNull(dgdetail.Rows(I).Cells(8).Value) Then
                        dgdetail.Rows(I).Cells(8).Value = dghead.Rows(0).Cells(e.ColumnIndex).Value
                    ElseIf dgdetail.Rows(I).Cells(8).Value = "" Then
                        dgdetail.Rows(I).Cells(8).Value = dghead.Rows(0).Cells(e.ColumnIndex).Value
                    End If
                Next
            End If
        End If

        ' For CLIS, column 4 fills the branch in cell 5 and the agent code in cell 9.
        If cbDoctype.Text = "CLIS" Then 'CLIS
            If e.ColumnIndex = 4 Then '4=4
                SqlConn = Conn.OpenConnection(StrConn)
                Dim dsagent As New DataSet
                Dim dtagent As New DataTable
                Dim sqlagent As String

                sqlagent = " Select * from shipagent where tax_id = '" & Convert.ToString(dghead.Rows(0).Cells(4).Value).Replace("'", "''") & "'"
                dsagent = Conn.SelectDataset(sqlagent, "shipagent", SqlConn)
                dtagent = dsagent.Tables("shipagent")

                For Each row As Object In dtagent.Rows
                    dghead.Rows(0).Cells(5).Value = row("shipagent_branch").ToString
                    dghead.Rows(0).Cells(9).Value = row("shipagent_code").ToString
                Next
                Conn.CloseConnection(SqlConn)
            ElseIf e.ColumnIndex = 8 Then
                ' Editing header column 8 copies the tax id into each detail row whose column 1 is
                ' empty. It then stores that agent's code in the row's column 32. Rows that
                ' already have a value in column 1 keep their own code.
                For I As Integer = 0 To dgdetail.RowCount - 1
                    ' A connection is opened and closed for every detail row, even for rows that
                    ' end up skipped. Twenty detail rows mean twenty open/close pairs.
                    SqlConn = Conn.OpenConnection(StrConn)
                    Dim dsagent As New DataSet
                    Dim dtagent As New DataTable
                    Dim sqlagent As String = ""
                    If IsDBNull(dgdetail.Rows(I).Cells(1).Value) Then
                        dgdetail.Rows(I).Cells(1).Value = dghead.Rows(0).Cells(e.ColumnIndex).Value
                        sqlagent = " Select * from shipagent where tax_id = '" & Convert.ToString(dghead.Rows(0).Cells(e.ColumnIndex).Value).Replace("'", "''") & "'"
                        dsagent = Conn.SelectDataset(sqlagent, "agent", SqlConn)
                        dtagent = dsagent.Tables("agent")
                        For Each row As Object In dtagent.Rows
                            dgdetail.Rows(I).Cells(32).Value = row("shipagent_code").ToString
                        Next
                    ElseIf dgdetail.Rows(I).Cells(1).Value = "" Then
                        dgdetail.Rows(I).Cells(1).Value = dghead.Rows(0).Cells(e.ColumnIndex).Value
                        sqlagent = " Select * from shipagent where tax_id = '" & Convert.ToString(dghead.Rows(0).Cells(e.ColumnIndex).Value).Replace("'", "''") & "'"
                        dsagent = Conn.SelectDataset(sqlagent, "agent", SqlConn)
                        dtagent = dsagent.Tables("agent")
                        For Each row As Object In dtagent.Rows
                            dgdetail.Rows(I).Cells(32).Value = row("shipagent_code").ToString
                        Next
                    End If
                    Conn.CloseConnection(SqlConn)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Translates between a container length label and its one-character code. When scase is "1" it
    ''' maps label to code; any other scase maps code back to label. For example "24'6''" becomes
    ''' "C", and "C" turns back into "24'6''".
    ''' </summary>
    Private Function conLenToCode(ByVal len As String, ByVal scase As String) As String
        Dim lencode As String
        If scase = "1" Then
            Select Case len
                Case "10'"
                    lencode = "1"
                Case "20'"
                    lencode = "2"
                Case "30'"
                    lencode = "3"
                Case "40'"
                    lencode = "4"
                Case "24'"
                    lencode = "B"
                Case "24'6''"
                    lencode = "C"
                Case "41'"
                    lencode = "G"
                Case "43'"
                    lencode = "H"
                Case "45'"
                    lencode = "L"
                Case "48'"
                    lencode = "M"
                Case "49'"
                    lencode = "N"
            End Select
        Else
            Select Case len
                Case "1"
                    lencode = "10'"
                Case "2"
                    lencode = "20'"
                Case "3"
                    lencode = "30'"
                Case "4"
                    lencode = "40'"
                Case "B"
                    lencode = "24'"
                Case "C"
                    lencode = "24'6''"
                Case "G"
                    lencode = "41'"
                Case "H"
                    lencode = "43'"
                Case "L"
                    lencode = "45'"
                Case "M"
                    lencode = "48'"
                Case "N"
                    lencode = "49'"
            End Select
        End If
        ' Input outside both tables leaves lencode unassigned, so the function returns Nothing.
        ' Callers must allow for that.
        Return lencode
    End Function

    ''' <summary>
    ''' Translates a container height label plus a width flag into a height code, or a code back
    ''' into a label when scase is not "1". A width of "8" selects digit codes; any other width
    ''' selects letter codes for the heights that have one.
    ''' </summary>
    Private Function conHighToCode(ByVal H As String, ByVal W As String, ByVal scase As String) As String
        Dim Hcode As String

        ' For example, H "9'" with W "8" gives "4", and with any other W gives "D". The heights
        ' "8'", "4'3''" and "<=4'" only have codes when W is "8"; otherwise the result is Nothing.
        If scase = "1" Then '8'-8'6''-9'-9'6''->9'6''-4'3''-<=4'
            Select Case H
                Case "8'"
                    If W = "8" Then Hcode = "0" 'A	H=0,W=8 
                Case "8'6''"
                    If W = "8" Then
                        Hcode = "2" 'C	H=2,W=8
                    Else
                        Hcode = "C" 'C	H=2,W=8
                    End If
                Case "9'"
                    If W = "8" Then
                        Hcode = "4" 'D	H=4,W=8
                    Else
                        Hcode = "D" 'D	H=4,W=8
                    End If
                Case "9'6''"
                    If W = "8" Then
                        Hcode = "5" 'E	H=5,W=8
                    Else
                        Hcode = "E" 'E	H=5,W=8
                    End If
                Case ">9'6''"
                    If W = "8" Then
                        Hcode = "6" 'F	H=6,W=8
                    Else
                        Hcode = "F" 'F	H=6,W=8
                    End If
                Case "4'3''"
                    If W = "8" Then Hcode = "8" 'H	H=8,W=8
                Case "<=4'"
                    If W = "8" Then Hcode = "9" 'I	H=9,W=8
            End Select
        Else
            ' The reverse direction accepts either the digit or the letter form for 8'6'' to
            ' >9'6'', ignoring W. For example "D" and "4" both return "9'". Codes "0", "8" and "9"
            ' still need W = "8".
            Select Case H '10'-20'-30'-40'
                Case "0"
                    If W = "8" Then Hcode = "8'" 'A	H=0,W=8 = 8'-20'-30'-40'
                Case Is = "2", "C" 'C	H=2,W=8 = 20'-3"30'-40'
                    Hcode = "8'6''"
                Case Is = "4", "D" 'D	H=4,W=8 = 30'-40'
                    Hcode = "9'"
                Case Is = "5", "E" 'E	H=5,W=8 = 30'-40'
                    Hcode = "9'6''"
                Case Is = "6", "F" 'F	H=6,W=8 = 30'-40'
                    Hcode = ">9'6''"
                Case "8"
                    If W = "8" Then Hcode = "4'3''" 'H	H=8,W=8 = 30'-40'
                Case "9"
                    If W = "8" Then Hcode = "<=4'" 'I	H=9,W=8 = 30'-40'
            End Select
        End If
        ' An unknown height, or one of the W-restricted cases with another width, returns Nothing.
        Return Hcode
    End Function

    ''' <summary>
    ''' Recovers the width flag from a height code, matching what conHighToCode expects. Digit codes
    ''' give "8" and letter codes give an empty string. For example, "5" gives "8", and
    ''' conHighToCode("9'6''", "8", "1") returns "5" again.
    ''' </summary>
    Private Function conWToCode(ByVal H As String) As String
        Dim Wcode As String
        Select Case H '10'-20'-30'-40'
            Case "0", "2", "4", "5", "6", "8", "9"
                Wcode = "8" 'A	H=0,W=8 = 8'-20'-30'-40'
            Case "C", "D", "E", "F"
                Wcode = ""  'C	H=2,W=8 = 20'-3"30'-40'
        End Select
        ' A code outside both lists returns Nothing, because Wcode is never assigned.
        Return Wcode
    End Function

End Class
