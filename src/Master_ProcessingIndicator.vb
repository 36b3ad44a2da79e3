' Shows the processing_indicator table in an editable grid and writes the user's edits back to it.
' Loading fills one DataSet through a data adapter and binds its table to the grid. Delete marks
' the bound row, and add moves focus to the grid's last row. Save lets a command builder derive
' insert, update and delete commands from the adapter's select, then pushes pending changes. Load
' must run first, because save relies on the adapter created there.
Option Compare Text
Public Class Master_ProcessingIndicator
    Dim Conn As New Cls_connection(modGParam.StrConn)
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    Dim sSQLda As New SqlClient.SqlDataAdapter
    Dim changes As DataSet
    Dim dt As New DataTable
    Dim dr As DataRow
    Dim flagImport As Boolean = False

    Private Sub Set_DataGrid()
        Try
            modGParam.SqlConn = Conn.OpenConnection("")
            'Retriving data from SQL database
            modGParam.strsql = " Select * from processing_indicator "
            ' Save later updates through the adapter stored here, so each reload replaces it with
            ' a fresh one.
            sSQLda = Conn.SelectDataAdapter(modGParam.strsql, "tblProcessIndicator", modGParam.SqlConn)
            sSQLda.Fill(sSQLrec, "tblProcessIndicator")

            'Binding between datagridview and dataaaset
            DG_Processing.DataSource = sSQLrec.Tables("tblProcessIndicator")

            Conn.CloseConnection(modGParam.SqlConn)
            With DG_Processing
                ' The widths need at least two columns; otherwise the index throws and the catch
                ' below only closes the connection.
                .Columns(0).Width = 150
                .Columns(1).Width = 250
            End With
        Catch ex As Exception
            ' Catch any other run-time errors here
            Conn.CloseConnection(modGParam.SqlConn)
        End Try
    End Sub

    Private Sub Master_country_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Set_DataGrid()
    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    Private Sub btn_Cdel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        ' Stops when nothing is selected or when the cursor is on the uncommitted new-row line,
        ' which has no DataRowView.
        If DG_Processing.CurrentRow Is Nothing OrElse DG_Processing.CurrentRow.IsNewRow Then Exit Sub
        ' Delete only marks the row; the database changes only on save.
        CType(DG_Processing.CurrentRow.DataBoundItem, DataRowView).Delete()
    End Sub

    Private Sub btn_Csave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        Dim Scb As New SqlClient.SqlCommandBuilder(sSQLda)
        changes = sSQLrec.GetChanges
        If Not (changes Is Nothing) Then
            Try
                sSQLda.Update(sSQLrec.Tables("tblProcessIndicator"))
                MsgBox("Update Success")
            Catch ex As SqlClient.SqlException
                Dim Mess As String = ""

                ' The SQL error text is matched case-insensitively to choose the user's message,
                ' and any unmatched error gets the generic text.
                If InStr(UCase(ex.Message), "DUPLICATE") > 0 Then
                    Mess = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                ElseIf InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL") > 0 Then
                    Mess = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                ElseIf InStr(UCase(ex.Message), "TRUNCATED") > 0 Then
                    Mess = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                Else
                    Mess = "Other Error is Not Save"
                End If
                MessageBox.Show(Mess, "ZenneLin")
                Conn.CloseConnection(modGParam.SqlConn)
                Exit Sub
            Catch dbex As DBConcurrencyException
                MessageBox.Show("Data was changed by another user. The grid is reloaded.", "ZenneLin")
                Conn.CloseConnection(modGParam.SqlConn)
            End Try
        End If
        ' Clearing before the reload keeps the refill from adding to rows already held; a refused
        ' save has kept the unsaved edits.
        sSQLrec.Clear()
        Call Set_DataGrid()
    End Sub

    Private Sub btAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAdd.Click
        Dim rowIndex As Integer
        ' Count includes the new-row line, so with 5 data rows the index is 5.
        rowIndex = Me.DG_Processing.Rows.Count - 1
        Me.DG_Processing.CurrentCell = Me.DG_Processing.Rows(rowIndex).Cells(0)
    End Sub

End Class
