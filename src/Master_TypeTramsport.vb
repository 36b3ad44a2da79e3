' Shows the type_of_transport table in an editable grid and saves edits back with the same flow as
' the transport mode form. Set_DataGrid loads the rows into the shared dataset sSQLrec and binds
' them. Deletes and edits stay in memory until the save handler generates commands on sSQLda,
' updates the database and reloads. The table key "tblTransportMode" is only a name inside the
' dataset and must match in every call.
Imports System.Data.SqlClient
Public Class Master_TypeTramsport
    Private Conn As Cls_connection = New Cls_connection(StrConn)
    Private sSQLrec As DataSet = New DataSet
    Private cSQLrec As DataSet = New DataSet
    Private sSQLda As New SqlDataAdapter
    Dim changes As DataSet
    Dim dt As DataTable = New DataTable
    Dim dr As DataRow
    Dim flagImport As Boolean = False
    Private Sub Set_DataGrid()

        Try
            SqlConn = Conn.OpenConnection("")
            'Select Data Set
            strsql = " Select * from type_of_transport "
            ' The dataset table is still named "tblTransportMode" even though the query reads
            ' type_of_transport; the fill, the binding and the update all look it up by this name.
            sSQLda = Conn.SelectDataAdapter(strsql, "tblTransportMode", SqlConn)

            ' Rows are added to any rows already in the table, so a reload needs the dataset
            ' cleared first, as the save handler does.
            sSQLda.Fill(sSQLrec, "tblTransportMode")
            With DG_Transpot
                .DataSource = sSQLrec.Tables("tblTransportMode")
            End With
            Conn.CloseConnection(SqlConn)
            With DG_Transpot
                ' Widths are set after binding because the columns only exist once the table is
                ' bound. Any load failure is reported and leaves the grid empty.
                .Columns(0).Width = 150
                .Columns(1).Width = 250

            End With
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MessageBox.Show(ex.Message, "ZenneLin")
        End Try
    End Sub


    Private Sub Master_country_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Set_DataGrid()
    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        ' CurrentRow is Nothing when no row is selected, and the new-entry row has no DataRowView
        ' behind it, so the cast below is only reached for bound rows.
        If DG_Transpot.CurrentRow IsNot Nothing AndAlso Not DG_Transpot.CurrentRow.IsNewRow Then
            CType(DG_Transpot.CurrentRow.DataBoundItem, DataRowView).Delete()
        End If
    End Sub

    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        ' Created so the adapter gets insert, update and delete commands built from its select;
        ' Update on added, changed or deleted rows needs them.
        Dim sSQLcmd As SqlCommandBuilder = New SqlCommandBuilder(sSQLda)
        changes = sSQLrec.GetChanges
        ' With no pending changes GetChanges gives Nothing and the code goes straight to the
        ' reload.
        If Not (changes Is Nothing) Then
            Try
                'Update Database
                sSQLda.Update(sSQLrec.Tables("tblTransportMode"))
                MsgBox("Update Success")
            Catch ex As SqlException

                Dim sMessage As String = ""

                ' Checks run in order, so a message containing both DUPLICATE and TRUNCATED gets
                ' the duplicate text.
                If InStr(UCase(ex.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                    sMessage = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"

                ElseIf InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                    sMessage = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"

                ElseIf InStr(UCase(ex.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                    sMessage = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"

                Else : sMessage = "Other Error is Not Save"

                End If
                MessageBox.Show(sMessage, "ZenneLin")
                Conn.CloseConnection(SqlConn)
                ' Returns without reloading, keeping the unsaved rows visible so the user can fix
                ' them.
                Exit Sub
            Catch ex As System.Data.DBConcurrencyException
                MessageBox.Show("Data was changed by another user. The grid is reloaded.", "ZenneLin")
                Conn.CloseConnection(SqlConn)
            End Try
        End If
        ' This runs after a successful save or a conflicting one, so the grid shows the database
        ' again.
        sSQLrec.Clear()
        ' Rebinds the grid to freshly read rows, so any rows that failed on a concurrency conflict
        ' are discarded.
        Call Set_DataGrid()
    End Sub

    
    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        Dim CN_Row As Integer
        ' Points at the last row, which is the blank entry row when the grid offers one, so typing
        ' can start there.
        CN_Row = DG_Transpot.Rows.Count - 1

        DG_Transpot.CurrentCell = DG_Transpot.Rows(CN_Row).Cells(0)
    End Sub
End Class
