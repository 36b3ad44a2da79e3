' Loads every row of tblAuthority into a shared DataSet through a shared adapter and binds it to
' the grid, swapping the two auto-made columns for ones with input length limits. Deletes and
' edits stay in that DataSet until the save button pushes them to the database through a command
' builder on the same adapter. Every successful save, and every save refused for concurrency,
' clears the DataSet and reloads it through Set_DataGrid.
Imports System.Data.SqlClient

Public Class Master_Authority
    Dim Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' Holds the working copy of tblAuthority; the grid edits it directly and the save button reads
    ''' its pending changes.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    ''' <summary>
    ''' Kept at class level because the save button builds its insert, update and delete commands
    ''' from this adapter's select command.
    ''' </summary>
    Dim sSQLda As New SqlDataAdapter
    Dim changes As DataSet
    Dim dt As New DataTable
    Dim dr As DataRow

    Dim flagImport As Boolean = False

    Private Sub Set_DataGrid()
        Try

            SqlConn = Conn.OpenConnection("")
            strsql = " Select * from tblAuthority "
            sSQLda = Conn.SelectDataAdapter(strsql, "tblAuthority", SqlConn)

            ' Fill adds rows into any table already in sSQLrec, so sSQLrec is cleared before each
            ' reload after a save.
            sSQLda.Fill(sSQLrec, "tblAuthority")
            DG_Transpot.DataSource = sSQLrec.Tables("tblAuthority")
            ' The connection closes right after the fill; the adapter keeps its select command for
            ' the command builder used at save time.
            Conn.CloseConnection(SqlConn)
            ' The auto-made columns go and text columns bound to the same fields come back at the
            ' end, capping typed input at 17 and 200 characters.
            DG_Transpot.Columns.Remove("AuthorityTaxNo")
            DG_Transpot.Columns.Remove("AuthorityName")

            Dim txtAuthorityTaxNo As New DataGridViewTextBoxColumn
            With txtAuthorityTaxNo
                .MaxInputLength = 17
                .DataPropertyName = "AuthorityTaxNo"
                .HeaderText = "Authority TaxNo"
            End With
            DG_Transpot.Columns.Add(txtAuthorityTaxNo)

            Dim txtAuthorityName As New DataGridViewTextBoxColumn
            With txtAuthorityName
                .MaxInputLength = 200
                .DataPropertyName = "AuthorityName"
                .HeaderText = "Authority Name"
            End With
            DG_Transpot.Columns.Add(txtAuthorityName)

            With DG_Transpot
                ' Widths are set by position, so they apply to whichever columns come first after
                ' the removal and re-adding above.
                .Columns(0).Width = 150
                .Columns(1).Width = 300
            End With

        Catch ex As Exception
            ' Any failure closes the connection and leaves the grid as it is, with no message.
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub

    Private Sub Master_country_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Call Set_DataGrid()
    End Sub

    Private Sub btn_close_Click(sender As System.Object, e As System.EventArgs) Handles btn_close.Click

        ' Opens mainscreen as an MDI child of MainMenu before this form closes.
        Dim frm_newMaster As New mainscreen
        Try
            frm_newMaster.MdiParent = MainMenu ' Set Parent
            frm_newMaster.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Close()
    End Sub

    Private Sub btn_Cdel_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cdel.Click
        ' Removes the row from the bound table. The database changes only when Save runs.
        If DG_Transpot.CurrentRow Is Nothing OrElse DG_Transpot.CurrentRow.IsNewRow Then Exit Sub
        CType(DG_Transpot.CurrentRow.DataBoundItem, DataRowView).Delete()
    End Sub

    Private Sub btn_Csave_Click(sender As System.Object, e As System.EventArgs) Handles btn_Csave.Click
        ' The builder must exist before Update so the adapter has insert, update and delete
        ' commands generated from its select.
        Dim sSqlCB As New SqlCommandBuilder(sSQLda)

        ' GetChanges returns Nothing when nothing is pending; the code then skips Update and goes
        ' straight to the success message and reload.
        changes = sSQLrec.GetChanges()
        If Not (changes Is Nothing) Then
            Try
                sSQLda.Update(sSQLrec.Tables("tblAuthority"))
            Catch ex As SqlException
                ' A refused save keeps the edits, to be fixed and saved again.
                MessageBox.Show(ex.Message, "ZenneLin")
                Exit Sub
            Catch ex As DBConcurrencyException
                MessageBox.Show(ex.Message, "ZenneLin")
                ' On a concurrency clash the local edits are thrown away and the grid is reloaded
                ' from the database.
                sSQLrec.Clear()
                Call Set_DataGrid()
                Exit Sub
            End Try
        End If

        MessageBox.Show("Update Success", "ZenneLin")
        ' Clearing first stops the reload from adding the same rows on top of the ones already
        ' held.
        sSQLrec.Clear()
        Call Set_DataGrid()

    End Sub

End Class
