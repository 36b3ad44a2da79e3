Imports System.Data.SqlClient

''' <summary>
''' Exchange Rate master over tblExchangeRateIM: one row per currency and start date (the table key),
''' with the base amount and its value in baht. Edits in the grid are written on Save.
''' </summary>
Public Class Master_Currency
    Private Conn As New Cls_connection(StrConn)
    Private sSQLrec As New DataSet
    Private sSQLda As New SqlDataAdapter
    Private changes As DataSet

    ''' <summary>
    ''' Fill appends to sSQLrec, so it must be cleared before a reload.
    ''' </summary>
    Private Sub Set_DataGrid()
        Try
            SqlConn = Conn.OpenConnection("")
            strsql = " Select * from tblExchangeRateIM order by CurrencyCountryCode, StartDate "
            sSQLda = Conn.SelectDataAdapter(strsql, "tblExchangeRateIM", SqlConn)
            sSQLda.Fill(sSQLrec, "tblExchangeRateIM")
            DG_Currency.DataSource = sSQLrec.Tables("tblExchangeRateIM")
            Conn.CloseConnection(SqlConn)

            ' Columns follow the column order of the table.
            With DG_Currency
                .Columns(0).Width = 120
                .Columns(1).Width = 120
                .Columns(2).Width = 120
                .Columns(3).Width = 150
                .Columns(4).Width = 150
            End With
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub

    Private Sub Master_Currency_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Set_DataGrid()
    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        ' The last row is the grid's new-row entry.
        Dim row As Integer = Me.DG_Currency.Rows.Count - 1
        Me.DG_Currency.CurrentCell = Me.DG_Currency.Rows(row).Cells(0)
    End Sub

    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        ' Delete Row from dataGrid; the database changes only on Save.
        If DG_Currency.CurrentRow IsNot Nothing AndAlso Not DG_Currency.CurrentRow.IsNewRow Then
            CType(DG_Currency.CurrentRow.DataBoundItem, DataRowView).Delete()
        End If
    End Sub

    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        ' The builder generates the adapter's insert, update and delete commands from the select
        ' query.
        Dim cb As New SqlCommandBuilder(sSQLda)

        changes = sSQLrec.GetChanges
        If Not changes Is Nothing Then
            Try
                sSQLda.Update(sSQLrec.Tables("tblExchangeRateIM"))
                MsgBox("Update Success")
            Catch ex As SqlException
                Dim msg_str = ""
                If InStr(UCase(ex.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                    msg_str = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                ElseIf InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                    msg_str = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                ElseIf InStr(UCase(ex.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                    msg_str = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                Else
                    msg_str = "Other Error is Not Save"
                End If
                MessageBox.Show(msg_str, "ZenneLin")
                Exit Sub
            Catch ex As DBConcurrencyException
                MessageBox.Show(ex.Message, "ZenneLin")
            End Try
        End If
        sSQLrec.Clear()
        Call Set_DataGrid()
    End Sub

    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click
        ' Moves to the next row after the current one whose code starts with the search text,
        ' going round to the top, so each click finds the next match.
        Dim iStart As Integer = 0
        Dim idx As Integer
        If DG_Currency.CurrentRow IsNot Nothing Then iStart = DG_Currency.CurrentRow.Index + 1
        For i As Integer = 0 To DG_Currency.Rows.Count - 1
            idx = (iStart + i) Mod DG_Currency.Rows.Count
            If Not DG_Currency.Rows(idx).IsNewRow AndAlso UCase(DG_Currency.Rows(idx).Cells(0).Value.ToString).StartsWith(UCase(Trim(txSearch.Text))) Then
                DG_Currency.CurrentCell = DG_Currency.Rows(idx).Cells(0)
                Exit Sub
            End If
        Next
        MessageBox.Show("ไม่พบข้อมูล", "ZenneLin")
    End Sub
End Class
