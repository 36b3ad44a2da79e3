' Loads the callsign table into an editable grid where the user can add, delete, search and save
' rows. On load, CheckCallsign first deletes callsign rows whose ship agent lookup returns zero.
' GridStyle then builds fixed columns, including three combo columns that each run their own
' lookup query. Set_DataGrid fills the shared sSQLrec dataset through sSQLda and binds it. Saving
' builds an SqlCommandBuilder over that same adapter to push the dataset's pending changes, then
' clears and rebuilds the grid.
Imports System.Data.SqlClient

Public Class Master_callsign
    Dim Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' Shared by Set_DataGridCombo, which replaces it with each lookup result, and by Set_DataGrid,
    ''' which then fills the callsign table into whatever dataset the last lookup returned.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    Dim ds As New DataSet
    Dim sSQLda As New SqlDataAdapter
    Dim changes As DataSet
    Dim dt As DataTable = New DataTable()
    Dim dr As DataRow
    Dim flagImport As Boolean = False
    ''' <summary>
    ''' Row index where the next search click resumes; it persists between clicks and returns to 0
    ''' when indexing past the last row throws.
    ''' </summary>
    Dim intcount As Integer = 0
    Dim bindingSource1 As New BindingSource


    ''' <summary>
    ''' Runs the lookup query and binds the column's list to the result: the value_name field is
    ''' stored in the grid's grid_name field, and display_name is what the user sees. On any error
    ''' it shows the message and returns the column without a data source.
    ''' </summary>
    Private Function Set_DataGridCombo(ByVal str_sql As String, ByVal table_name As String, ByVal display_name As String, ByVal value_name As String, ByVal grid_name As String, ByVal wid As Integer, ByVal htext As String) As DataGridViewComboBoxColumn

        Dim dg_col As New Cls_EntryComboColumn
        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            With dg_col
                .DataPropertyName = grid_name
                .HeaderText = htext
                .Width = wid
                .DataSource = sSQLrec.Tables(table_name)
                .ValueMember = value_name
                .DisplayMember = display_name
                .DropDownWidth = wid + 50
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MessageBox.Show(ex.Message, "ZenneLin")
        End Try
        Return dg_col
    End Function

    ''' <summary>
    ''' enab goes straight to ReadOnly, so True makes the column read-only. With snumber "1", 1234.5
    ''' shows as 1,234.500; with "2" it shows as 1,235; any other value leaves the format unset.
    ''' </summary>
    Private Function Set_DataGridText(ByVal grid_name As String, ByVal wid As Integer, ByVal enab As Boolean, ByVal htext As String, ByVal maxlen As Integer, Optional ByVal snumber As String = "0") As DataGridViewTextBoxColumn

        Dim dg_col As New DataGridViewTextBoxColumn
        With dg_col
            .DataPropertyName = grid_name
            .HeaderText = htext
            .Width = wid
            .MaxInputLength = maxlen
            .ReadOnly = enab
            If snumber = "1" Then
                .DefaultCellStyle.Format = "##,###,##0.000"
            ElseIf snumber = "2" Then
                .DefaultCellStyle.Format = "##,###,##0"
            End If
        End With
        Return dg_col
    End Function

    Private Sub GridStyle(ByVal dgview As DataGridView)
        Dim str_sql As String
        ' Clearing the binding and columns first keeps repeated calls, on load and after every
        ' save, from stacking duplicate columns.
        dgview.DataSource = Nothing
        dgview.Columns.Clear()
        With dgview
            .Columns.Add(Set_DataGridText("callsign", 150, True, "Callsign", 35, "0"))
            .Columns.Add(Set_DataGridText("vessel", 250, True, "Vessel", 35, "0"))

            str_sql = ""
            str_sql = "Select shipagent_name as show,shipagent_name, shipagent_code From shipagent"
            ' Stores shipagent_code in the row but shows the agent name in the dropdown.
            .Columns.Add(Set_DataGridCombo(str_sql, "shipagent", "show", "shipagent_code", "shipagent_code", 150, "Ship Agent Code"))

            str_sql = "Select type_desc as show, type_of_transport From type_of_transport"
            .Columns.Add(Set_DataGridCombo(str_sql, "type_of_transport", "show", "type_of_transport", "type_transport", 150, "Type of Transporte"))
            str_sql = "Select country_code+' | '+country_name as show, country_code From country"
            ' The query builds a combined code and name column, but the display member is
            ' country_code, so only codes are shown.
            .Columns.Add(Set_DataGridCombo(str_sql, "country", "country_code", "country_code", "nationality", 100, "Nationality"))
            .Columns.Add(Set_DataGridText("shipIMO_no", 150, True, "Ship IMO No.", 10, "0"))
            .Columns.Add(Set_DataGridText("dwt", 150, True, "DWT", 10, "0"))
            .Columns.Add(Set_DataGridText("nrt", 150, True, "NRT", 10, "0"))
            .Columns.Add(Set_DataGridText("grt", 150, True, "GRT", 10, "0"))

        End With
    End Sub
    Private Sub Set_DataGrid()
        Dim cvId As DataTable
        Try
            SqlConn = Conn.OpenConnection("")
            strsql = " Select callsign, vessel, shipagent_code, type_transport, nationality, shipIMO_no, dwt, nrt, grt from callsign "
            sSQLda = Conn.SelectDataAdapter(strsql, "callsign", SqlConn)
            sSQLda.Fill(sSQLrec, "callsign")


            cvId = New DataTable
            cvId = sSQLrec.Tables("callsign")
            With DG_Callsign
                ' The columns already carry DataPropertyName values that match the query fields,
                ' so binding maps onto them instead of generating new ones.
                .DataSource = sSQLrec.Tables("callsign")
                ' Indexes 0–8 are the nine columns GridStyle added, in order; this overrides the
                ' read-only flag passed when they were built, so every cell becomes editable.
                .Columns(0).ReadOnly = False
                .Columns(1).ReadOnly = False
                .Columns(2).ReadOnly = False
                .Columns(3).ReadOnly = False
                .Columns(4).ReadOnly = False
                .Columns(5).ReadOnly = False
                .Columns(6).ReadOnly = False
                .Columns(7).ReadOnly = False
                .Columns(8).ReadOnly = False
            End With
            Conn.CloseConnection(SqlConn)

        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MessageBox.Show(ex.Message, "ZenneLin")
        End Try

    End Sub

    Private Sub Master_country_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CheckCallsign()

        GridStyle(DG_Callsign)
        Set_DataGrid()

    End Sub
    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()

    End Sub
    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        ' The placeholder new row has no DataRowView to delete.
        If DG_Callsign.CurrentRow.IsNewRow Then Exit Sub
        If MessageBox.Show("Do you want delete Callsign = " + DG_Callsign.Rows(DG_Callsign.CurrentRow.Index).Cells(0).Value + " ? ", "Warning !!! ", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
            ' Only marks the DataRow as deleted; the database changes when Save runs the adapter
            ' update.
            CType(DG_Callsign.CurrentRow.DataBoundItem, DataRowView).Delete()
        End If
    End Sub

    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        ' The builder generates insert, update and delete commands for sSQLda from the select in
        ' Set_DataGrid; this requires the callsign table to have a primary key or unique column.
        Dim build As New SqlCommandBuilder(sSQLda)
        ' GetChanges returns Nothing when no row was added, modified or deleted, so the update is
        ' skipped and the grid simply reloads.
        changes = sSQLrec.GetChanges
        If Not changes Is Nothing Then

            Try
                sSQLda.Update(sSQLrec.Tables("callsign"))
                MsgBox("Update Success")
            Catch ex As SqlException
                Dim str As String = ""
                ' Maps SQL Server message text to Thai messages about duplicate keys, missing
                ' required fields and values too long for their columns.
                If InStr(UCase(ex.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                    str = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                ElseIf InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                    str = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                ElseIf InStr(UCase(ex.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                    str = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                Else
                    str = "Other Error is Not Save"
                End If
                MessageBox.Show(str, "ZenneLin")
                Conn.CloseConnection(SqlConn)
                Exit Sub
            Catch ex As DBConcurrencyException
                MessageBox.Show(ex.Message, "ZenneLin")
                Conn.CloseConnection(SqlConn)
            End Try
        End If
        ' Runs after a successful or conflicting update or when nothing changed; a failed update keeps the edits.
        sSQLrec.Clear()
        GridStyle(DG_Callsign)
        Set_DataGrid()
    End Sub
    Private Sub DG_Callsign_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DG_Callsign.CellMouseClick

    End Sub
    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        Dim irow As Integer

        ' The last row is the new-row placeholder when the grid allows adding rows, so moving the
        ' current cell there starts a new entry.
        irow = DG_Callsign.Rows.Count - 1

        DG_Callsign.CurrentCell = DG_Callsign.Rows(irow).Cells(0)

    End Sub
    Private Sub CheckCallsign()
        Dim str_Call As String
        Dim str_sql As String
        Dim str_sqlI As String = " Select callsign, vessel, shipagent_code, type_transport, nationality, shipIMO_no, dwt, nrt, grt from callsign "
        Dim count As Integer
        SqlConn = Conn.OpenConnection("")
        Try
        ds = Conn.SelectDataset(str_sqlI, "callsign", SqlConn)
        dt = ds.Tables("callsign")
        count = 0

        For Each dr In dt.Rows

            count = 0
            ' Single quotes are doubled so the code can be embedded in a SQL string literal.
            str_Call = "Select * from shipagent where shipagent_code = '" & Replace(dr("shipagent_code").ToString, "'", "''") & "'"
            str_sql = ""

            ' A result of 0 means no shipagent row matched. For example, a callsign with agent
            ' code X and no X agent is deleted from the database before the grid ever loads.
            count = Conn.SelectData(str_Call, "cnt", SqlConn)
            If count = 0 Then
                str_sql = "Delete from callsign where callsign = '" & Replace(dr("callsign").ToString, "'", "''") & "'"
                Conn.Update_Insert_Delete_Data(str_sql, SqlConn)
            End If

        Next
        Finally
            Conn.CloseConnection(SqlConn)
        End Try

    End Sub
    Private Sub btSearchGB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearchGB.Click
        If cbSearch.Text = "Callsign" Then
            ' The loop variable only bounds the number of iterations to the row count; the row
            ' actually examined is intcount, which starts where the previous click stopped.
            For Each dr As DataGridViewRow In DG_Callsign.Rows
                Try

                    If Not IsDBNull(DG_Callsign.Rows(intcount).Cells(0).Value) Then

                        ' Case-insensitive substring match: searching "ab" finds "XABY".
                        If InStr(UCase(DG_Callsign.Rows(intcount).Cells(0).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            DG_Callsign.CurrentCell = DG_Callsign(0, intcount)
                            ' Moving past the match lets the next click find the following match
                            ' instead of the same row.
                            intcount = intcount + 1
                            Exit For
                        End If

                    End If

                    intcount = intcount + 1
                Catch ex As Exception
                    ' Running past the last row throws here; the remaining iterations then scan
                    ' from row 0, so the search wraps around within one click.
                    intcount = 0
                End Try


            Next
        ElseIf cbSearch.Text = "Vessel" Then

            For Each dr As DataGridViewRow In DG_Callsign.Rows
                Try

                    ' Same scan as the Callsign branch, applied to the vessel column and sharing
                    ' the same intcount position.
                    If Not IsDBNull(DG_Callsign.Rows(intcount).Cells(1).Value) Then

                        If InStr(UCase(DG_Callsign.Rows(intcount).Cells(1).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            DG_Callsign.CurrentCell = DG_Callsign(1, intcount)
                            intcount = intcount + 1
                            Exit For
                        End If

                    End If

                    intcount = intcount + 1
                Catch ex As Exception
                    intcount = 0
                End Try


            Next
        End If


    End Sub

    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click
        gbSearch.Visible = True

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' intcount is not reset here, so reopening the search box continues from the previous
        ' position.
        txSearch.Text = ""
        gbSearch.Visible = False


    End Sub
End Class
