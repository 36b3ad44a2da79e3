' Shows the container_action table in an editable grid and saves the user's edits back to the
' database. Set_DataGrid fills the form-level DataSet through an adapter that the save handler
' reuses. Deletions and additions stay in that DataSet until Save, after which it is usually
' cleared and refilled from the database.
Imports ZenneLin.modGParam
Imports System.Drawing.Printing
Imports System.Data.SqlClient


Public Class Master_ConAction
    Private Conn As New Cls_connection(StrConn)
    Private sSQLrec As New DataSet
    Private cSQLrec As New DataSet
    Private sSQLda As New SqlDataAdapter
    Private changes As DataSet
    Dim dt As New DataTable
    Dim dr As DataRow
    Dim flagImport As Boolean = False

    ''' <summary>
    ''' Fill adds to rows already in the tblTransportMode table of sSQLrec, so a reload needs the
    ''' DataSet cleared first. Any failure only closes the connection and leaves the grid unchanged.
    ''' </summary>
    Private Sub Set_DataGrid()
        Try

            SqlConn = Conn.OpenConnection("")
            strsql = " Select * from container_action "

            sSQLda = Conn.SelectDataAdapter(strsql, "tblTransportMode", SqlConn)
            sSQLda.Fill(sSQLrec, "tblTransportMode")
            DG_Transpot.DataSource = sSQLrec.Tables("tblTransportMode")
            Conn.CloseConnection(SqlConn)

            With DG_Transpot
                .Columns(0).Width = 150
                .Columns(1).Width = 250
                .Columns(2).Visible = False

            End With

        Catch ex As Exception
            Conn.CloseConnection(SqlConn)

        End Try

    End Sub

    Private Sub Master_country_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Set_DataGrid()
    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()

    End Sub

    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click

        ' Delete Row from dataGrid
        If DG_Transpot.CurrentRow Is Nothing OrElse DG_Transpot.CurrentRow.IsNewRow Then Exit Sub
        ' Marks the row Deleted in the DataSet; the database row goes only when Save runs.
        CType(DG_Transpot.CurrentRow.DataBoundItem, DataRowView).Delete()

    End Sub

    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        ' Attaching the builder lets Update generate insert, update and delete commands from the
        ' select query.
        Dim cb As New SqlCommandBuilder(sSQLda)

        changes = sSQLrec.GetChanges
        If Not changes Is Nothing Then
            Try
                sSQLda.Update(sSQLrec.Tables("tblTransportMode"))
                MsgBox("Update Success")
            Catch ex As SqlException

                Dim msg_str = ""
                ' Error kinds are matched by text in the uppercased server message, in this order.
                ' Exit Sub skips the reload so the edits stay for correction.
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
                Conn.CloseConnection(SqlConn)
                Exit Sub
            Catch ex As DBConcurrencyException
                MessageBox.Show(ex.Message, "ZenneLin")
                Conn.CloseConnection(SqlConn)

            End Try

        End If
        ' Clearing stops the refill from stacking rows on the old ones, and it discards edits that
        ' were not saved.
        sSQLrec.Clear()
        Call Set_DataGrid()

    End Sub

    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        ' With three data rows plus the new-row line, Count is 4, so index 3 puts the cursor on
        ' the blank line.
        Dim row As Integer = Me.DG_Transpot.Rows.Count - 1
        Me.DG_Transpot.CurrentCell = Me.DG_Transpot.Rows(row).Cells(0)

    End Sub
End Class
