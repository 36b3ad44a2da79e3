Imports System.Data.SqlClient

Public Class Master_BankCode
    ''' <summary>
    ''' Each new grid load reuses this one connection helper, built from the shared connection
    ''' string.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    ''' <summary>
    ''' The adapter is filled in Set_DataGrid and reused at save time, where its select command is
    ''' the basis for the generated update commands.
    ''' </summary>
    Dim sSQLda As New SqlClient.SqlDataAdapter
    Dim changes As DataSet
    Dim dt As New DataTable
    ''' <summary>
    ''' Set to the row set returned by GetChanges on save, and Nothing when there are no pending
    ''' edits.
    ''' </summary>
    Dim dr As DataRow
    Dim flagImport As Boolean = False
    Private Sub Set_DataGrid()
        Try
            SqlConn = Conn.OpenConnection("")
            strsql = " Select * from tblBank "
            sSQLda = Conn.SelectDataAdapter(strsql, "tblBank", SqlConn)
            ' Fill adds rows into the existing table, so every reload is preceded by
            ' sSQLrec.Clear().
            sSQLda.Fill(sSQLrec, "tblBank")

            With DG_Transpot
                .DataSource = sSQLrec.Tables("tblBank")
            End With
            Conn.CloseConnection(SqlConn)

            '********BankCode(char, 3, Not Null) Primary Key
            '********BankBranchCode(char, 6, Not Null) Primary Key
            '********BankAccountNumber(varchar, 20, Not Null) Primary Key
            '********BankName(varchar, 512, Not Null)
            '********Owner_Tax(varchar, 17, Null)
            DG_Transpot.Columns.Remove("BankCode")
            ' Replacing each bound column with a new one on the same DataPropertyName keeps the
            ' binding while adding the input length limits.
            DG_Transpot.Columns.Remove("BankBranchCode")
            DG_Transpot.Columns.Remove("BankAccountNumber")
            DG_Transpot.Columns.Remove("BankName")
            DG_Transpot.Columns.Remove("Owner_Tax")

            Dim txtBankCode As New DataGridViewTextBoxColumn
            With txtBankCode
                .MaxInputLength = 3
                .DataPropertyName = "BankCode"
                .HeaderText = "BankCode"
            End With
            DG_Transpot.Columns.Add(txtBankCode)

            Dim txtBankBranchCode As New DataGridViewTextBoxColumn
            With txtBankBranchCode
                .MaxInputLength = 6
                .DataPropertyName = "BankBranchCode"
                .HeaderText = "BankBranchCode"
            End With
            DG_Transpot.Columns.Add(txtBankBranchCode)

            Dim txtBankAccountNumber As New DataGridViewTextBoxColumn
            With txtBankAccountNumber
                .MaxInputLength = 20
                .DataPropertyName = "BankAccountNumber"
                .HeaderText = "BankAccountNumber"
            End With
            DG_Transpot.Columns.Add(txtBankAccountNumber)

            Dim txtBankName As New DataGridViewTextBoxColumn
            With txtBankName
                .MaxInputLength = 512
                .DataPropertyName = "BankName"
                .HeaderText = "BankName"
            End With
            DG_Transpot.Columns.Add(txtBankName)

            Dim txtOwner_Tax As New DataGridViewTextBoxColumn
            With txtOwner_Tax
                .MaxInputLength = 17
                .DataPropertyName = "Owner_Tax"
                .HeaderText = "Owner_Tax"
            End With
            DG_Transpot.Columns.Add(txtOwner_Tax)

            With DG_Transpot
                ' Widths are set by index, so they rely on columns 0 to 4 being the five columns
                ' added above, in that order.
                .Columns(0).Width = 100
                .Columns(1).Width = 100
                .Columns(2).Width = 100
                .Columns(3).Width = 150
                .Columns(4).Width = 150
            End With
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub

    Private Sub Master_country_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Set_DataGrid()
    End Sub

    Private Sub btn_close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_close.Click
        ' A new main screen is opened under the MainMenu MDI parent; if that fails, the message is
        ' shown and this form still closes.
        Dim frm_newMaster As New mainscreen
        Try
            frm_newMaster.MdiParent = My.Forms.MainMenu
            frm_newMaster.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        Me.Close()
    End Sub
    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        ' Nothing is selected, or the cursor is on the blank entry row, which has no stored row
        ' behind it.
        If DG_Transpot.CurrentRow Is Nothing OrElse DG_Transpot.CurrentRow.IsNewRow Then Exit Sub
        ' Delete only marks the row as deleted; it leaves the database when Save runs Update.
        CType(DG_Transpot.CurrentRow.DataBoundItem, DataRowView).Delete()
    End Sub

    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        ' The builder derives INSERT, UPDATE and DELETE commands from the adapter's select, so
        ' edits of all three kinds can be written back.
        Dim daComm As New SqlCommandBuilder(sSQLda)

        ' With no changes, the save is skipped, but the success message and reload below still
        ' run.
        changes = sSQLrec.GetChanges
        If changes IsNot Nothing Then
            Try
                sSQLda.Update(sSQLrec.Tables("tblBank"))
            Catch ex As SqlException
                ' A refused save keeps the edits, to be fixed and saved again.
                MessageBox.Show(ex.Message, "ZenneLin")
                Exit Sub
            Catch ex As DBConcurrencyException
                MessageBox.Show(ex.Message, "ZenneLin")
                sSQLrec.Clear()
                Call Set_DataGrid()
                Exit Sub
            End Try
        End If

        MessageBox.Show("Update Success", "ZenneLin")
        ' Reloading after a save shows the stored data and resets every row's pending state.
        sSQLrec.Clear()
        Call Set_DataGrid()
    End Sub
End Class
