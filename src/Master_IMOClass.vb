' Shows the imoclass table in an editable grid and writes the user's changes back to the database.
' Loading fills a DataSet table named tblTransportMode through the adapter kept in sSQLda. The
' grid edits that table directly, and deletes only mark rows, so nothing reaches the database
' until Save. Save builds its insert, update and delete commands from that same adapter, so
' Set_DataGrid must have run first. After a save the table is cleared and refilled.
Option Compare Text

Public Class Master_IMOClass
    Dim Conn As New Cls_connection(StrConn)
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    Dim sSQLda As New SqlClient.SqlDataAdapter
    Dim changes As DataSet
    Dim dt As New DataTable
    Dim dr As DataRow
    Dim flagImport As Boolean = False

    Private Sub Set_DataGrid()
        Try
            ' Any failure here is swallowed after closing the connection, including one in the
            ' column setup, and the grid stays as it was.
            SqlConn = Conn.OpenConnection("")
            strsql = " Select * from imoclass "
            sSQLda = Conn.SelectDataAdapter(strsql, "tblTransportMode", SqlConn)
            sSQLda.Fill(sSQLrec, "tblTransportMode")
            With DG_Transpot
                .DataSource = sSQLrec.Tables("tblTransportMode")
            End With
            Conn.CloseConnection(SqlConn)
            With DG_Transpot
                ' These widths index the first two columns of whatever select * returns, so the
                ' table needs at least two columns.
                .Columns(0).Width = 150
                .Columns(1).Width = 250
            End With
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub

    Private Sub Master_country_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Set_DataGrid()
    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        If DG_Transpot.CurrentRow Is Nothing OrElse DG_Transpot.CurrentRow.IsNewRow Then Exit Sub
        ' Deleting through the DataRowView only marks the row, and the database row goes at the
        ' next Save.
        CType(DG_Transpot.CurrentRow.DataBoundItem, DataRowView).Delete()

    End Sub

    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        ' The builder takes its commands from the adapter's select, and updates and deletes need a
        ' primary key or unique column in it.
        Dim sSQLCmdBuilder As New SqlClient.SqlCommandBuilder(sSQLda)
        changes = sSQLrec.GetChanges
        Dim Err As SqlClient.SqlException
        Dim ErrText As String
        If Not (changes Is Nothing) Then
            Try
                ' One call sends every added, modified and deleted row of the table.
                sSQLda.Update(sSQLrec.Tables("tblTransportMode"))
                MsgBox("Update Success")
            Catch Err
                ErrText = ""
                ' Errors are told apart only by message text, each mapped to a fixed message: a
                ' duplicate key, a null in a required column, or a value too long for its field.
                ' Anything else gets the generic text.
                If InStr(UCase(Err.Message), "DUPLICATE") > 0 Then
                    ErrText = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                Else
                    If InStr(UCase(Err.Message), "CANNOT INSERT THE VALUE NULL") > 0 Then
                        ErrText = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                    Else
                        If InStr(UCase(Err.Message), "TRUNCATED") > 0 Then
                            ErrText = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                        Else
                            ErrText = "Other Error is Not Save"
                        End If
                    End If
                End If
                MessageBox.Show(ErrText, "ZenneLin")
                Conn.CloseConnection(SqlConn)
                ' Returning here skips the reload, so the unsaved edits stay in the grid to be
                ' corrected.
                Exit Sub
            Catch dbex As DBConcurrencyException
                ' Unlike the SQL error branch, this falls through to the clear and reload below.
                MessageBox.Show("Data was changed by another user. The grid is reloaded.", "ZenneLin")
                Conn.CloseConnection(SqlConn)
            End Try
        End If
        ' Without Clear, Fill would append the rows again; a refused save has kept the edits.
        sSQLrec.Clear()
        Set_DataGrid()
    End Sub

    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        Dim i As Integer = DG_Transpot.Rows.Count() - 1
        ' Moves the cursor to the last grid row, which is the blank new-row line when the grid
        ' allows adding rows.
        DG_Transpot.CurrentCell = DG_Transpot.Rows(i).Cells(0)
    End Sub

 
End Class
