' Shows the message_function table in a grid and writes the user's edits back to the database. The
' load event fills the shared sSQLrec data set through sSQLda, and the grid edits that in-memory
' table directly. Save builds insert, update and delete commands for the same adapter, sends the
' pending changes, then empties and refills the data set. Set_DataGrid must run before save,
' because it is what creates the adapter.
Option Compare Text

Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Windows.Forms

Public Class Master_MessageFunction
    Dim Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' Holds the grid's rows under the name tblMessageFunction, which is both the bound source and
    ''' the table that save writes back.
    ''' </summary>
    Dim sSQLrec As DataSet = New DataSet
    Dim cSQLrec As DataSet = New DataSet
    Dim sSQLda As New SqlDataAdapter
    Dim changes As DataSet
    Dim dt As DataTable = New DataTable
    Dim dr As DataRow
    Dim flagImport As Boolean = False


    Private Sub Set_DataGrid()
        Try
            SqlConn = Conn.OpenConnection("")
            strsql = " Select * from message_function "
            sSQLda = Conn.SelectDataAdapter(strsql, "tblMessageFunction", SqlConn)
            sSQLda.Fill(sSQLrec, "tblMessageFunction")
            With DG_MessageFunc
                .DataSource = sSQLrec.Tables("tblMessageFunction")
            End With
            ' Closing right after Fill is fine because the grid is bound to the disconnected
            ' table, so edits stay in memory until save.
            Conn.CloseConnection(SqlConn)
            With DG_MessageFunc
                .Columns(0).Width = 150
                .Columns(1).Width = 250
            End With
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MessageBox.Show(ex.Message, "ZenneLin")
        End Try

    End Sub
    
    Private Sub Master_country_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Set_DataGrid()
    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        If DG_MessageFunc.CurrentRow IsNot Nothing AndAlso Not DG_MessageFunc.CurrentRow.IsNewRow Then
            ' The placeholder new row has no data row behind it, so it is skipped. Delete only
            ' marks an existing row, and the DELETE is sent on save.
            CType(DG_MessageFunc.CurrentRow.DataBoundItem, DataRowView).Delete()
        End If
    End Sub
    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        ' The builder writes the adapter's change commands from its select query, so that query
        ' must return key information.
        Dim cmdbuilder As New SqlCommandBuilder(sSQLda)
        ' GetChanges returns Nothing when nothing was edited, so the update is skipped and the
        ' grid only reloads.
        changes = sSQLrec.GetChanges

        If Not changes Is Nothing Then
            Try
                sSQLda.Update(sSQLrec.Tables("tblMessageFunction"))
                MsgBox("Update Success")
            Catch ex As SqlClient.SqlException
                Dim Errstr As String = ""
                ' Upper-casing makes the match case-insensitive, and the first matching phrase
                ' picks the message.
                If InStr(UCase(ex.Message), "DUPLICATE") > 0 Then
                    Errstr = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                ElseIf InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL") > 0 Then
                    Errstr = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                ElseIf InStr(UCase(ex.Message), "TRUNCATED") > 0 Then
                    Errstr = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                Else
                    Errstr = "Other Error is Not Save"
                End If
                MessageBox.Show(Errstr, "ZenneLin")
                Conn.CloseConnection(SqlConn)
                Exit Sub
            Catch ex As DBConcurrencyException
                MessageBox.Show(ex.Message, "ZenneLin")
                Conn.CloseConnection(SqlConn)
            End Try
        End If
        ' Fill adds rows to whatever the table already holds, so the data set is emptied first.
        ' This runs after a successful or conflicting save; a failed save keeps the edits.
        sSQLrec.Clear()
        Set_DataGrid()
    End Sub

    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        ' With user row adding on, the last row is the blank new row; five data rows give a count
        ' of 6, so rw is 5.
        Dim rw As Integer = DG_MessageFunc.Rows.Count - 1
        DG_MessageFunc.CurrentCell = DG_MessageFunc.Rows(rw).Cells(0) ' because you must select a cell not the row
    End Sub
End Class
