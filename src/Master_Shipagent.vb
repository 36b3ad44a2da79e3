' A Windows Forms editor for the shipagent table. On load it builds five fixed grid columns, fills
' the shared DataSet sSQLrec through sSQLda and binds the grid to it. Grid edits, deletes and new
' rows change only that in-memory table until Save, which generates commands from the same
' adapter, pushes the pending rows, then clears and reloads. The search panel scans grid rows from
' the shared counter intcount, so repeated clicks move on to the next match.
Imports System.Data.SqlClient
Public Class Master_Shipagent
    Dim Conn As New Cls_connection(StrConn) '' Extended Class for Connection
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    Dim sSQLda As New SqlDataAdapter
    Dim changes As DataSet
    Dim dt As New DataTable
    Dim dr As DataRow
    Dim flagImport As Boolean = False
    ''' <summary>
    ''' Row index where the next search click resumes; reset to 0 on load and whenever a search step
    ''' throws, such as indexing past the last row.
    ''' </summary>
    Dim intcount As Integer = 0


    '' ตั้งค่า Format และความ ยาวของแต่ล่ะ Column
    ''---------Set Data Style----------------------------
    Private Function Set_DataGridText(ByVal grid_name As String, ByVal wid As Integer, ByVal enab As Boolean, _
                                      ByVal htext As String, ByVal maxlen As Integer, Optional ByVal snumber As String = "0") As DataGridViewTextBoxColumn
        Dim sidcolumn As New DataGridViewTextBoxColumn
        With sidcolumn
            .DataPropertyName = grid_name
            .HeaderText = htext
            .Width = wid
            .MaxInputLength = maxlen
            ' enab is assigned to ReadOnly, so True locks the column; GridStyle passes False for
            ' every column.
            .ReadOnly = enab
            ' "1" shows three decimals with separators (1234.5 becomes 1,234.500), "2" shows whole
            ' numbers, and any other value, including the default "0", sets no format.
            If snumber = "1" Then
                .DefaultCellStyle.Format = "##,###,##0.000"
            ElseIf snumber = "2" Then
                .DefaultCellStyle.Format = "##,###,##0"
            End If
        End With
        Return sidcolumn
    End Function

    '' Extends Column in grid display
    '' ---------------- Create Columns Grid ----------------
    Private Sub GridStyle(ByVal dgview As DataGridView)
        Try
            ' Each column binds by DataPropertyName, so these names must match the column names
            ' returned by the select in Set_DataGrid.
            dgview.DataSource = Nothing
            dgview.Columns.Clear()
            With dgview
                Dim clm As String = ""
                ' maxlen caps typing in the cell, e.g. 17 characters for the code.
                .Columns.Add(Set_DataGridText("shipagent_code", 100, False, "Ship Agent Code", 17))
                .Columns.Add(Set_DataGridText("shipagent_name", 250, False, "Ship Agent Name", 100))
                .Columns.Add(Set_DataGridText("tax_id", 100, False, "Tax ID", 17))
                .Columns.Add(Set_DataGridText("company_tax_id", 100, False, "Company Tax ID", 17))
                .Columns.Add(Set_DataGridText("shipagent_branch", 100, False, "Branch", 6))
            End With
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub Set_DataGrid()
        Try
            GridStyle(DG_Shipagent)
            SqlConn = Conn.OpenConnection("")
            ' Rows with an empty code are left out, so they can't be seen, edited or deleted from
            ' this form.
            strsql = " Select shipagent_code, shipagent_name, tax_id, company_tax_id, shipagent_branch" & _
                    " from shipagent where shipagent_code <> '' order by shipagent_name"
            sSQLda = Conn.SelectDataAdapter(strsql, "shipagent", SqlConn)
            ' Fill adds to whatever sSQLrec already holds, which is why Save clears it before
            ' calling this again.
            sSQLda.Fill(sSQLrec, "shipagent")
            With DG_Shipagent
                .DataSource = sSQLrec.Tables("shipagent")
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub
    Private Sub Master_country_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '' ---------------- Set Style Grid For Display ----------------
        Set_DataGrid()
        ' Start a fresh search from the first row.
        intcount = 0
    End Sub


    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub
    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        ' The new-entry placeholder row has no DataRowView, so there is nothing to delete.
        If DG_Shipagent.CurrentRow Is Nothing OrElse DG_Shipagent.CurrentRow.IsNewRow Then Exit Sub
        If MessageBox.Show("Do you want delete Callsign = " + Me.DG_Shipagent.Rows(DG_Shipagent.CurrentRow.Index).Cells(0).Value + " ? ", "Warning !!! ", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
            ' Only marks the row as Deleted; the database row goes away when Save runs the update.
            CType(DG_Shipagent.CurrentRow.DataBoundItem, DataRowView).Delete()
        End If
    End Sub

    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        ' The builder generates insert, update and delete commands from sSQLda's select, so Save
        ' depends on the adapter made by the latest load.
        Dim sqlComm As New SqlCommandBuilder(sSQLda)
        ' Nothing when there are no pending edits; then the update is skipped but the grid still
        ' reloads.
        changes = sSQLrec.GetChanges
        If Not changes Is Nothing Then
            Try
                sSQLda.Update(sSQLrec.Tables("shipagent"))
                MsgBox("Update Success")
            Catch sqlex As SqlException
                Dim sMsg As String = ""
                ' The SQL error text is matched to pick a Thai message for a duplicate key, a
                ' missing required value or text too long. Exit Sub skips the reload, so the
                ' user's unsaved edits stay in the grid.
                If InStr(UCase(sqlex.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                    sMsg = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                ElseIf InStr(UCase(sqlex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                    sMsg = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                ElseIf InStr(UCase(sqlex.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                    sMsg = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                Else
                    sMsg = "Other Error is Not Save"
                End If
                MessageBox.Show(sMsg, "ZenneLin")
                Conn.CloseConnection(SqlConn)
                Exit Sub
            Catch dbex As DBConcurrencyException
                MessageBox.Show(dbex.Message, "ZenneLin")
                Conn.CloseConnection(SqlConn)
            End Try
        End If
        ' Empties the table so the next Fill does not append duplicate rows.
        sSQLrec.Clear()
        Set_DataGrid()
    End Sub

    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click
        gbSearch.Visible = True
    End Sub

    Private Sub btSearchGB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearchGB.Click
        If cbSearch.Text = "Code" Then
            ' For Each only bounds the number of tries; rows are read at intcount. On a match that
            ' cell is selected and intcount moves past it. Past the end, Rows(intcount) throws,
            ' the catch resets intcount to 0, and searching wraps. With a match at row 1, the
            ' first click selects it and leaves intcount at 2.
            For Each rows As DataGridViewRow In DG_Shipagent.Rows
                Try
                    If Not IsDBNull(DG_Shipagent.Rows(intcount).Cells(0).Value) Then
                        If InStr(UCase(DG_Shipagent.Rows(intcount).Cells(0).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            DG_Shipagent.CurrentCell = DG_Shipagent(0, intcount)
                            intcount += 1
                            Exit For
                        End If
                    End If

                    intcount += 1
                Catch ex As Exception
                    intcount = 0
                End Try
            Next
        ElseIf cbSearch.Text = "Name" Then
            ' Same scan as the code search, on the name column.
            For Each rows As DataGridViewRow In DG_Shipagent.Rows
                Try
                    If Not IsDBNull(DG_Shipagent.Rows(intcount).Cells(1).Value) Then
                        If InStr(UCase(DG_Shipagent.Rows(intcount).Cells(1).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            DG_Shipagent.CurrentCell = DG_Shipagent(1, intcount)
                            intcount += 1
                            Exit For
                        End If
                    End If

                    intcount += 1
                Catch ex As Exception
                    intcount = 0
                End Try
            Next
        ElseIf cbSearch.Text = "Tax ID" Then
            ' Same scan on the tax ID column.
            For Each rows As DataGridViewRow In DG_Shipagent.Rows
                Try
                    If Not IsDBNull(DG_Shipagent.Rows(intcount).Cells(2).Value) Then
                        If InStr(UCase(DG_Shipagent.Rows(intcount).Cells(2).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            DG_Shipagent.CurrentCell = DG_Shipagent(2, intcount)
                            intcount += 1
                            Exit For
                        End If
                    End If

                    intcount += 1
                Catch ex As Exception
                    intcount = 0
                End Try
            Next
        End If
    End Sub

    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        ' The last grid row, which is the placeholder for new entries when the grid allows adding
        ' rows.
        Dim row As Integer = DG_Shipagent.Rows.Count - 1
        DG_Shipagent.CurrentCell = DG_Shipagent.Rows(row).Cells(0)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' intcount is not reset here, so the next search continues from where the last one
        ' stopped.
        txSearch.Text = ""
        gbSearch.Visible = False
    End Sub
End Class
