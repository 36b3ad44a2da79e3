' Maintains the ISOType table through a bound grid. On load the whole table is filled into a
' dataset and shown, and the user can add, edit or delete rows and save them through a
' command-builder adapter. Alternatively, a Thai-encoded fixed-width text file can be imported
' into a separate in-memory table that replaces the grid's source. Saving after an import deletes
' every ISOType row and inserts the imported rows in one transaction. The flagImport field picks
' which save path runs, and each completed save clears the dataset and reloads the grid.
Imports System
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop
Imports System.IO

Public Class Master_ISOType
    Dim Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' Holds the ISOType table filled from the database and, after an import, the Customer table;
    ''' both the grid binding and GetChanges at save time read from it.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    ''' <summary>
    ''' Set_DataGrid replaces this with the adapter for the ISOType select; btn_Csave_Click builds
    ''' the insert, update and delete commands from that select.
    ''' </summary>
    Dim sSQLda As New SqlClient.SqlDataAdapter
    Dim changes As DataSet
    Dim dt As New DataTable
    Dim dr As DataRow
    ''' <summary>
    ''' True only between a finished import and the next Set_DataGrid call; it routes saving to the
    ''' replace-all transaction.
    ''' </summary>
    Dim flagImport As Boolean = False

    ''' <summary>
    ''' Releases until the COM reference count reaches zero, ignores any error, and always clears
    ''' the caller's variable because it is passed ByRef.
    ''' </summary>
    Private Sub ReleaseComObject(ByRef Reference As Object)
        Try
            While Marshal.ReleaseComObject(Reference) > 0
            End While
        Catch
        Finally
            Reference = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Kills every running process named Excel and returns how many were killed; a process that
    ''' cannot be killed is reported in a message box and not counted.
    ''' </summary>
    Private Function closeExcel() As Int16
        closeExcel = 0
        For Each p As Process In Process.GetProcessesByName("Excel")
            Try
                p.Kill()
                closeExcel = closeExcel + 1
            Catch ex As Exception
                MsgBox("exception : " + ex.ToString)
            End Try
        Next
        Return closeExcel
    End Function
    ''' <summary>
    ''' Fill adds rows to whatever sSQLrec already holds, so a reload must clear the dataset first,
    ''' as btn_Csave_Click does. Any exception only closes the connection, leaving the grid as it
    ''' was.
    ''' </summary>
    Private Sub Set_DataGrid()
        Try
            sqlConn = Conn.OpenConnection("")
            strsql = " Select * from ISOType "
            sSQLda = Conn.SelectDataAdapter(strsql, "ISOType", sqlConn)
            sSQLda.Fill(sSQLrec, "ISOType")
            With DG_ISOType
                .DataSource = sSQLrec.Tables("ISOType")
            End With
            Conn.CloseConnection(sqlConn)

            With DG_ISOType
                ' The widths assume the query returns at least two columns.
                .Columns(0).Width = 100
                .Columns(1).Width = 350

            End With
        Catch ex As Exception
            Conn.CloseConnection(sqlConn)
        End Try
        ' Reset here so that every reload, including the one after saving an import, returns to
        ' the normal update path.
        flagImport = False
    End Sub

    Private Sub btn_browe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_browe.Click
        OPFile.InitialDirectory = System.Environment.CurrentDirectory
        OPFile.Title = "Open Text File"
        OPFile.Filter = "Text files (*.txt)|*.txt"
        OPFile.FilterIndex = 1
        OPFile.RestoreDirectory = True

        If OPFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Import reads the path from this text box, so a typed path works the same as a
            ' browsed one.
            txt_filename.Text = OPFile.FileName
        End If
    End Sub

    Private Sub Master_country_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Set_DataGrid()
     
    End Sub
    Private Sub btn_Import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Import.Click
        Dim ISOType_Desc As String
        Dim ISOType_Code As String
        Dim ws As Int16
        Dim ar As Int32 = 0
        Dim Re(), item As String
        Dim ii As Integer = 0

        Dim xarray() As String
        Dim bFound As Boolean
        Dim xk, k As Int32
        Dim xline As Int32
        Dim sFilename As String
        sFilename = txt_filename.Text
        k = 0


        ' Starts one row above the last grid row, which btAdd_Click treats as the entry row. It
        ' counts down because each Delete removes its row from the bound view, shifting the
        ' indices above it.
        ar = DG_ISOType.Rows.Count - 2
        For xk = ar To 0 Step -1
            CType(DG_ISOType.Rows(xk).DataBoundItem, DataRowView).Delete()
        Next

        ' The deletions above are kept even when the file does not exist; only the new table is
        ' skipped.
        If System.IO.File.Exists(sFilename) Then
            '' ส่วนนี้เอาไว้สร้าง
            Me.dt = New DataTable("Customer")
            ' Create an id column.
            Dim dcID As New DataColumn("ISOType_Code")
            dcID.DataType = System.Type.GetType("System.String")
            Me.dt.Columns.Add(dcID)

            ' Create a ColumnName column.
            Dim dcFName As New DataColumn("ISOType_Desc")
            dcFName.DataType = System.Type.GetType("System.String")
            Me.dt.Columns.Add(dcFName)

            ' Code page 874 is the Windows Thai encoding. CRLF and LF become CR so that
            ' splitting on the carriage return alone yields one entry per line.
            Dim xctext As String = My.Computer.FileSystem.ReadAllText(sFilename, System.Text.Encoding.GetEncoding(874)).Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)

            ' Converting the string vbCrLf to Char keeps its first character, CR, which matches
            ' the normalisation above.
            xarray = xctext.Split(New Char() {vbCrLf})
            xline = 0
            For Each Line As String In xarray
                If xline >= 0 Then
                    ' Mid is 1-based, so for the line "01AB Container" the code is "AB"
                    ' (characters 3 and 4) and the description is "Container". A line shorter than
                    ' 3 characters yields an empty code.
                    ISOType_Code = Mid$(Line, 3, 2)
                    ISOType_Desc = Trim(Mid$(Line, 5, 125))


                    bFound = False

                    ' Iterate each row  in the table.
                    For Each drow As Object In Me.dt.Rows
                        ' Linear scan of the rows added so far, so the first line with a given
                        ' code wins and later duplicates are dropped.
                        If drow("ISOType_Code").ToString() = ISOType_Code Then
                            bFound = True
                            Exit For
                        End If
                    Next

                    ' Lines whose code is blank or only spaces, such as empty lines, are skipped.
                    If Not Trim(ISOType_Code) = "" Then
                        If bFound = False Then
                            Me.dr = dt.NewRow
                            Me.dr("ISOType_Code") = ISOType_Code
                            Me.dr("ISOType_Desc") = ISOType_Desc

                            ' Adding a row in the table.
                            dt.Rows.Add(dr)
                        End If
                    End If
                End If

                xline = xline + 1
            Next
            ' Removes the table from any earlier import so a second import replaces it instead of
            ' failing on a duplicate table name.
            If sSQLrec.Tables.Contains("Customer") Then
                sSQLrec.Tables.Remove("Customer")
            End If
            sSQLrec.Tables.Add(dt)
            DG_ISOType.DataSource = sSQLrec.Tables("Customer")
            flagImport = True
        End If
    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        ' The entry row has no committed data row to delete, so it and the no-selection case are
        ' ignored.
        If DG_ISOType.CurrentRow Is Nothing OrElse DG_ISOType.CurrentRow.IsNewRow Then Exit Sub
        ' Only marks the row deleted; the database changes on the next save.
        CType(DG_ISOType.CurrentRow.DataBoundItem, DataRowView).Delete()
    End Sub

    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        Dim strsql As String = "delete from ISOType"
        ' Create a command builder in order that SQL command for
        ' updating the database is automatically generated.
        Dim sCommandBuilder As New SqlCommandBuilder(sSQLda)

        ' Get changed rows
        changes = sSQLrec.GetChanges

        ' Update the change to the database if any change was made.
        ' Use DataAdapter.Update method to perform the database updates.
        If Not (changes Is Nothing) Then
            ' On the import path, every row of the Customer table is still in the Added state, so
            ' the adapter turns each one into an INSERT.
            If flagImport = True Then
                Dim tr As SqlTransaction = Nothing
                Try
                    sqlConn = Conn.OpenConnection("")
                    tr = sqlConn.BeginTransaction()
                    Dim cmdDelete As New SqlCommand(strsql, sqlConn, tr)
                    ' Clears the whole table inside the transaction so that the imported rows
                    ' become the complete contents.
                    cmdDelete.ExecuteNonQuery()
                    ' A refused insert undoes the delete with it.
                    sSQLda.SelectCommand.Connection = sqlConn
                    sSQLda.SelectCommand.Transaction = tr
                    sSQLda.Update(changes.Tables("Customer"))
                    tr.Commit()
                    Conn.CloseConnection(sqlConn)
                    MsgBox("Update Success")
                Catch xSql As SqlException
                    If tr IsNot Nothing Then tr.Rollback()
                    Dim strError As String = ""

                    ' The server message is matched case-insensitively to three cases: duplicate
                    ' key, null in a required column, and truncated data. Anything else gets the
                    ' generic text.
                    If InStr(UCase(xSql.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                        strError = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"

                    ElseIf InStr(UCase(xSql.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                        strError = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"

                    ElseIf InStr(UCase(xSql.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                        strError = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                    Else
                        strError = "Other Error is Not Save"
                    End If
                    MessageBox.Show(strError, "ZenneLin")
                    Conn.CloseConnection(sqlConn)
                    ' Leaving here skips the reload, so the imported rows stay bound and the save
                    ' can be retried.
                    Exit Sub
                End Try
            Else
                Try
                    ' Sends the grid's inserts, edits and deletions. The adapter opens and closes
                    ' its closed connection itself.
                    sSQLda.Update(sSQLrec.Tables("ISOType"))
                    MsgBox("Update Success")
                Catch xSql As SqlException
                    Dim strError As String = ""

                    If InStr(UCase(xSql.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                        strError = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"

                    ElseIf InStr(UCase(xSql.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                        strError = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"

                    ElseIf InStr(UCase(xSql.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                        strError = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                    Else
                        strError = "Other Error is Not Save"
                    End If
                    MessageBox.Show(strError, "ZenneLin")
                    Conn.CloseConnection(sqlConn)
                    Exit Sub
                Catch dbex As DBConcurrencyException
                    MessageBox.Show("Data was changed by another user. The grid is reloaded.", "ZenneLin")
                    Conn.CloseConnection(sqlConn)
                End Try

            End If

        End If

        ' Clears every table before Set_DataGrid refills, so rows are not appended twice.
        sSQLrec.Clear()
        Call Set_DataGrid()
        txt_filename.Text = ""
    End Sub

    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        Dim x As Int32
        ' Count - 1 is the last grid row; focusing its first cell lets the user type a new entry
        ' there.
        x = DG_ISOType.Rows.Count - 1
        DG_ISOType.CurrentCell = DG_ISOType.Rows(x).Cells(0)
    End Sub
End Class
