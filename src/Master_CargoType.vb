' Lets a user view and edit the rows of the cargo_type table in a data grid and save the edits. On
' load, an adapter fills a local table that the grid binds to. Grid edits, adds and deletes stay
' in that table until save sends its pending changes through the adapter. After a save, the table
' is cleared and refetched.
Imports System.Data.SqlClient

Public Class Master_CargoType
    Private Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' Bound to the grid as tblTransportMode; because Fill appends rather than replaces, the table
    ''' is cleared before every refill.
    ''' </summary>
    Private sSQLrec As New DataSet
    Private cSQLrec As New DataSet
    ''' <summary>
    ''' Reassigned by each load; the command builder in save works from this latest adapter's select
    ''' query.
    ''' </summary>
    Private sSQLda As New SqlDataAdapter
    Private changes As DataSet
    Private dt As New DataTable
    Private dr As DataRow

    Private flagImport As Boolean = False

    ''' <summary>
    ''' On any failure, only the connection is closed and the error is dropped, leaving the grid as
    ''' it was.
    ''' </summary>
    Private Sub Set_DataGrid()
        Dim ex As Exception
        Try
            SqlConn = Conn.OpenConnection("")
            strsql = " Select * from cargo_type "
            sSQLda = Conn.SelectDataAdapter(strsql, "tblTransportMode", SqlConn)
            sSQLda.Fill(sSQLrec, "tblTransportMode")
            With DG_Transpot
                .DataSource = sSQLrec.Tables("tblTransportMode")
            End With
            Conn.CloseConnection(SqlConn)
            With DG_Transpot
                ' Columns are sized by position after binding, which needs the query to return two
                ' or more columns; fewer raises an index error that the catch absorbs.
                .Columns(0).Width = 150
                .Columns(1).Width = 250
            End With
        Catch ex
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub

    Private Sub Master_country_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Set_DataGrid()
    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        ' Skips deletion when there is no current row or it is the uncommitted new-entry row.
        If DG_Transpot.CurrentRow Is Nothing OrElse DG_Transpot.CurrentRow.IsNewRow Then Exit Sub
        ' Marks the row deleted locally; the database is changed only when save runs.
        CType(DG_Transpot.CurrentRow.DataBoundItem, DataRowView).Delete()
    End Sub

    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        Dim msg As String
        ' Giving the adapter a command builder lets Update generate the insert, update and delete
        ' SQL it needs.
        Dim sSQLble As New SqlCommandBuilder(sSQLda)
        ' Nothing pending gives Nothing here, so the block is skipped and only the reload runs.
        changes = sSQLrec.GetChanges
        If Not changes Is Nothing Then
            Dim ex As SqlException
            Try
                sSQLda.Update(sSQLrec.Tables("tblTransportMode"))
                MsgBox("Update Success")
            Catch ex
                ' For example, a message with "Cannot insert the value NULL into column" matches
                ' the second phrase and shows the second text.
                msg = ""
                ' The first phrase found in the upper-cased message picks the text shown.
                If InStr(UCase(ex.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                    msg = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                ElseIf InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                    msg = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                ElseIf InStr(UCase(ex.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                    msg = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                Else
                    msg = "Other Error is Not Save"
                End If
                MessageBox.Show(msg, "ZenneLin")
                Conn.CloseConnection(SqlConn)
                Exit Sub
            Catch dbex As DBConcurrencyException
                MessageBox.Show(dbex.Message, "ZenneLin")
                Conn.CloseConnection(SqlConn)
            End Try
        End If
        ' Runs after success, a conflicting update or no changes, and the grid reloads from the
        ' database. A refused save returns above and keeps the edits.
        sSQLrec.Clear()
        Set_DataGrid()
    End Sub

    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        ' Selects the first cell of the last row, the new-entry row if adding is enabled; an empty
        ' grid gives index -1 and an exception.
        Dim i As Integer = DG_Transpot.Rows.Count - 1
        DG_Transpot.CurrentCell = DG_Transpot.Rows(i).Cells(0)
    End Sub
End Class
