Imports ZenneLin

' The SQL Server stand-in as the program reaches it, through its own Cls_connection: rows of a statement,
' an INSERT's row count and SQL Server's text for a duplicate key, which the forms look for.
Public Class DatabaseTests
    Public Sub New()
        App.Start()
    End Sub

    <Fact>
    Public Sub RowsCountsAndDuplicateKeyText()
        Dim conn As New Cls_connection(modGParam.StrConn)
        Dim c = conn.OpenConnection()
        Try
            conn.Update_Insert_Delete_Data("Delete From unit Where unit_code In ('ZD1','ZD2')", c)
            Assert.True(conn.Update_Insert_Delete_Data("Insert Into unit (unit_code, unit_name) Values ('ZD1','DB ONE')", c))
            Assert.True(conn.Update_Insert_Delete_Data("Insert Into unit (unit_code, unit_name) Values ('ZD2','DB TWO')", c))
            ' An UPDATE that touches no row reports it, as the forms' "Update Unsuccess" paths rely on.
            Assert.False(conn.Update_Insert_Delete_Data("Update unit Set unit_name = 'X' Where unit_code = 'ZD9'", c))
            Assert.Equal(2, conn.SelectData("Select * From unit Where unit_code Like 'ZD%'", "u", c))
            Dim t = conn.SelectDataset("Select unit_code, unit_name From unit Where unit_code Like 'zd%' Order By unit_code Desc", "u", c).Tables("u")
            Assert.Equal({"ZD2|DB TWO", "ZD1|DB ONE"}, t.Rows.Cast(Of DataRow).Select(Function(r) Trim(r(0).ToString) & "|" & r(1).ToString).ToArray())
            Dim ex = Assert.Throws(Of SqlClient.SqlException)(Sub() conn.Update_Insert_Delete_Data("Insert Into unit (unit_code, unit_name) Values ('ZD1','AGAIN')", c))
            Assert.Equal(2627, ex.Number)
            Assert.Contains("DUPLICATE", UCase(ex.Message))
        Finally
            conn.CloseConnection(c)
        End Try
    End Sub
End Class
