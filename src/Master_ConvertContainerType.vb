' Edits the rows of tblContainerTypeCustomsRelease in a grid, following the same load, edit and
' save cycle as the plain container type form. The adapter and DataSet live at form level and are
' shared by every handler, so saving works only after the load event has run Set_DataGrid once.
' The first result column is kept hidden in the grid but stays in the DataSet, so its values still
' travel through the generated update and delete commands.
Option Compare Text

Public Class Master_ConvertContainerType
    Dim Conn As Cls_connection = New Cls_connection(modGParam.StrConn)
    Dim sSQLrec As DataSet = New DataSet
    Dim cSQLrec As DataSet = New DataSet
    Dim sSQLda As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter
    Dim changes As DataSet
    Dim dt As DataTable = New DataTable
    Dim dr As DataRow
    Dim flagImport As Boolean = False

    Private Sub Set_DataGrid()
        Try
            modGParam.SqlConn = Conn.OpenConnection("")
            modGParam.strsql = " Select * from tblContainerTypeCustomsRelease "
            ' Each reload swaps in a fresh adapter, and the command builder made at save time is
            ' attached to whichever adapter filled the grid last.
            sSQLda = Conn.SelectDataAdapter(modGParam.strsql, "tblTransportMode", modGParam.SqlConn)
            sSQLda.Fill(sSQLrec, "tblTransportMode")
            With DG_Transpot
                .DataSource = sSQLrec.Tables("tblTransportMode")
            End With
            Conn.CloseConnection(modGParam.SqlConn)

            With DG_Transpot
                ' The first column is hidden but remains bound; sizing columns 1 and 2 needs at
                ' least three columns in the result, or the index error is caught below.
                .Columns(0).Visible = False
                .Columns(1).Width = 150
                .Columns(2).Width = 250
            End With

        Catch ex As Exception
            Conn.CloseConnection(modGParam.SqlConn)
        End Try
    End Sub
    Private Sub Master_country_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Call Set_DataGrid()
    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        If DG_Transpot.CurrentRow Is Nothing OrElse DG_Transpot.CurrentRow.IsNewRow Then Exit Sub
        ' The row is only flagged as Deleted in the DataSet and disappears from the grid; the
        ' delete reaches the database on the next save.
        CType(DG_Transpot.CurrentRow.DataBoundItem, DataRowView).Delete()
    End Sub

    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        Dim iCurre As SqlClient.SqlCommandBuilder
        ' SqlCommandBuilder derives insert, update and delete statements from the adapter's
        ' select, which needs a key or unique column in that result.
        iCurre = New SqlClient.SqlCommandBuilder(sSQLda)

        changes = sSQLrec.GetChanges
        If Not (changes Is Nothing) Then
            Try
                sSQLda.Update(sSQLrec.Tables("tblTransportMode"))
                MsgBox("Update Success")

            Catch Excp As SqlClient.SqlException
                Dim msg As String = ""
                ' The message is chosen by the first substring found in the server's error text,
                ' with case ignored; anything unmatched gets the generic message.
                If InStr(UCase(Excp.Message), "DUPLICATE") > 0 Then
                    msg = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                ElseIf InStr(UCase(Excp.Message), "CANNOT INSERT THE VALUE NULL") > 0 Then
                    msg = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                ElseIf InStr(UCase(Excp.Message), "TRUNCATED") > 0 Then
                    msg = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                Else
                    msg = "Other Error is Not Save"
                End If
                MessageBox.Show(msg, "ZenneLin")
                Conn.CloseConnection(modGParam.SqlConn)
                ' Returning early skips the clear and reload, keeping the unsaved rows visible so
                ' the input can be fixed and saved again.
                Exit Sub
            Catch Excp As DBConcurrencyException
                MessageBox.Show(Excp.Message, "ZenneLin")
                ' After a concurrency error the code continues to the reload, so pending edits are
                ' discarded and the grid shows the stored data.
                Conn.CloseConnection(modGParam.SqlConn)
            End Try
        End If
        ' Clearing first stops Fill from adding the reloaded rows onto those already held.
        sSQLrec.Clear()
        Set_DataGrid()
    End Sub

    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        ' The last grid row is the new-row placeholder, and making it current starts a new entry.
        ' Its cell 1 is taken, because column 0 is hidden and a hidden cell cannot be current.
        Dim i As Integer = DG_Transpot.Rows.Count - 1
        DG_Transpot.CurrentCell = DG_Transpot.Rows(i).Cells(1)
    End Sub
End Class
