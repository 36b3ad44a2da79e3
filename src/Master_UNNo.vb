' Shows the unclass table in DG_Transpot for editing and writes the edits back through the shared
' adapter sSQLda. Set_DataGrid must run before a save, since the save builds its commands on that
' adapter. Each save then clears and refills the DataSet. Option Compare Text makes the InStr
' checks case-insensitive.
Option Compare Text

Public Class Master_UNNo
    Dim Conn As New Cls_connection(StrConn)
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    Dim sSQLda As New SqlClient.SqlDataAdapter
    Dim changes As DataSet
    Dim dt As New DataTable
    Dim dr As DataRow
    Dim flagImport As Boolean = False
    ''' <summary>
    ''' Fill adds to the existing tblTransportMode table, so sSQLrec has to be cleared before this
    ''' is called again. Any failure only closes the connection and shows no message.
    ''' </summary>
    Private Sub Set_DataGrid()
        Try
            SqlConn = Conn.OpenConnection("")
            strsql = " Select * from unclass "
            sSQLda = Conn.SelectDataAdapter(strsql, "tblTransportMode", SqlConn)
            sSQLda.Fill(sSQLrec, "tblTransportMode")
            With DG_Transpot
                .DataSource = sSQLrec.Tables("tblTransportMode")
            End With
            Conn.CloseConnection(SqlConn)
            With DG_Transpot
                .Columns(0).Width = 150
                .Columns(1).Width = 250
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
        If DG_Transpot.CurrentRow Is Nothing OrElse DG_Transpot.CurrentRow.IsNewRow Then Exit Sub
        ' Marks a loaded row as Deleted, so the next save sends a DELETE for it; a row added since
        ' the last load is removed outright instead.
        CType(DG_Transpot.CurrentRow.DataBoundItem, DataRowView).Delete()
    End Sub

    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        ' The builder derives INSERT, UPDATE and DELETE commands from the adapter's SELECT;
        ' updates and deletes need a primary key in unclass.
        Dim ccb As New SqlClient.SqlCommandBuilder(sSQLda)
        ' Nothing here means no row changed, so the database is not touched.
        changes = sSQLrec.GetChanges()
        If Not (changes Is Nothing) Then
            Try
                sSQLda.Update(sSQLrec.Tables("tblTransportMode"))
                MsgBox("Update Success")
            Catch SQLexc As SqlClient.SqlException
                Dim sError As String = ""
                If InStr(UCase(SQLexc.Message), "DUPLICATE") > 0 Then
                    sError = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                ElseIf InStr(UCase(SQLexc.Message), "CANNOT INSERT THE VALUE NULL") > 0 Then
                    sError = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                ElseIf InStr(UCase(SQLexc.Message), "TRUNCATED") > 0 Then
                    sError = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                Else
                    sError = "Other Error is Not Save"
                End If
                MessageBox.Show(sError, "ZenneLin")
                Conn.CloseConnection(SqlConn)
                Exit Sub
            Catch dbex As DBConcurrencyException
                ' Rows sent before the conflicting one stay saved; the reload below drops the
                ' other local edits.
                MessageBox.Show("Data was changed by another user. The grid is reloaded.", "ZenneLin")
                Conn.CloseConnection(SqlConn)
            End Try
        Else
            MsgBox("Update Success")
        End If
        ' The reload shows what the database holds; a refused save has kept the edits.
        sSQLrec.Clear()
        Call Set_DataGrid()
    End Sub
    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        Dim iRow As Integer
        ' This is the last grid row, which is the add-row placeholder when the grid shows one.
        iRow = Me.DG_Transpot.Rows.Count - 1
        DG_Transpot.CurrentCell = DG_Transpot.Rows(iRow).Cells(0)
    End Sub
End Class
