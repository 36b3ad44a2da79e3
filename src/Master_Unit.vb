' A Windows Forms screen for keeping the unit table: it loads every row of unit into a grid
' through one adapter and one DataSet, lets the user edit, delete and add rows, or import a
' fixed-width text file that is downloaded first when no file name is given. The import builds a
' separate "Customer" table in the same DataSet, and flagImport tells the save handler which one
' to write. On the import path the whole table is replaced in one transaction. On the edit path
' only the grid's changes are sent. After a successful save the grid is reloaded. The search
' resumes from a row index kept between clicks.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Data
Imports ZenneLin.modGParam
Imports System.Net
Public Class Master_Unit
    ''' <summary>
    ''' One Cls_connection built from StrConn serves every database call on this form.
    ''' </summary>
    Dim Conn As Cls_connection = New Cls_connection(StrConn)
    ''' <summary>
    ''' Holds "tblUnit" loaded from the database and, after an import, the "Customer" table, so
    ''' GetChanges on save sees both.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    ''' <summary>
    ''' Built by Set_DataGrid; the save handler's SqlCommandBuilder derives insert, update and
    ''' delete commands from its select, so Set_DataGrid must have run before a save.
    ''' </summary>
    Dim sSQLda As New SqlDataAdapter
    Dim changes As DataSet

    Dim dt As New DataTable
    Dim dr As DataRow
    ''' <summary>
    ''' True only between an import and the next reload; it makes the save replace the table instead
    ''' of applying edits.
    ''' </summary>
    Dim flagImport As Boolean = False
    ''' <summary>
    ''' Row index where the next search click starts, kept across clicks so repeated searches move
    ''' on to later matches.
    ''' </summary>
    Dim intcount As Integer = 0

    ''' <summary>
    ''' Fill adds to the rows already in "tblUnit", so a reload is preceded by sSQLrec.Clear, as in
    ''' the save handler.
    ''' </summary>
    Private Sub Set_DataGrid()
        Try
            SqlConn = Conn.OpenConnection("")
            strsql = " Select * from unit "

            sSQLda = Conn.SelectDataAdapter(strsql, "tblUnit", SqlConn)
            sSQLda.Fill(sSQLrec, "tblUnit")

            With DG_Unit
                .DataSource = sSQLrec.Tables("tblUnit") ' becauese rec.Tables = 0
            End With
            Conn.CloseConnection(SqlConn)

            ' Widths are set after binding because the grid creates its columns from the bound
            ' table.
            With DG_Unit
                .Columns(0).Width = 80
                .Columns(1).Width = 200
            End With

        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        Finally

        End Try
        ' A fresh load means the grid again shows database rows, so the save must take the edit
        ' path.
        flagImport = False
    End Sub

    ''' <summary>
    ''' Only fills the text box; the import reads the path from there.
    ''' </summary>
    Private Sub btn_browe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_browe.Click
        OPFile.InitialDirectory = System.Environment.CurrentDirectory
        OPFile.Title = "Open Text File"
        OPFile.Filter = "Text files (*.txt)|*.txt"
        OPFile.FilterIndex = 1
        OPFile.RestoreDirectory = True
        If OPFile.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            txt_filename.Text = OPFile.FileName
        End If

    End Sub

    Private Sub Master_country_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Set_DataGrid()
    End Sub

    Private Sub btn_Import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Import.Click

        Dim path = txt_filename.Text
        Dim strLine As String
        Dim lineNo As Integer = 0
        Dim intFile As Short

        ' Runs from Count - 2, skipping the grid's new-row placeholder at the end, back to index
        ' 1; going backward keeps the indexes of rows not yet visited unchanged as rows are
        ' deleted.
        For I As Integer = DG_Unit.Rows.Count - 2 To 1 Step -1
            CType(DG_Unit.Rows(I).DataBoundItem, DataRowView).Delete()
        Next

        Dim unit_code As String
        Dim unit_name As String

        Dim url As String
        Dim targetPath As String

        PopupWait.Show()

        ' With no file name, the reference file is fetched into the download folder under the
        ' application directory and imported from there.
        If Trim(txt_filename.Text) = "" Then
            url = "http://refdata.example/cusref/RFUNT.TXT"
            targetPath = My.Application.Info.DirectoryPath & "\download\RFUNT.TXT"
            ' Download_File reports its own errors and does not rethrow, so the File.Exists check
            ' below decides whether the import goes on.
            Call Download_File(url, targetPath)
            txt_filename.Text = targetPath
            path = txt_filename.Text
        End If

        If File.Exists(path) Then

            ' The file number from FreeFile stays in use until FileClose.
            intFile = FreeFile()  ' Get unused file number.
            ' Create a new DataTable.
            dt = New DataTable("Customer")
            FileOpen(intFile, path, OpenMode.Input, OpenAccess.Read)


            Dim colunit_code As DataColumn = New DataColumn("unit_code")
            colunit_code.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(colunit_code)

            Dim colunit_name As DataColumn = New DataColumn("unit_name")
            colunit_name.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(colunit_name)
            ' Every line becomes one row, so a blank line gives a row with empty code and name.
            While Not EOF(intFile)
                dr = dt.NewRow

                strLine = LineInput(intFile)

                ' Fixed-width layout: characters 1–3 are the code and 4–38 the name, trimmed. A
                ' line "ABC" followed by a padded name gives code "ABC" and the trimmed name. A
                ' two-character line gives that code and an empty name, because Mid returns only
                ' what exists.
                unit_code = Trim(Mid(strLine, 1, 3))
                unit_name = Trim(Mid(strLine, 4, 35))
                dr.Item("unit_code") = unit_code
                dr.Item("unit_name") = unit_name

                ' New rows are in the Added state, which is what lets the save insert them all.
                dt.Rows.Add(dr)

            End While
            PopupWait.Close()
            FileClose(intFile)
            ' A second import would otherwise fail on adding a table whose name is already in the
            ' DataSet.
            If sSQLrec.Tables.Contains("Customer") Then sSQLrec.Tables.Remove("Customer")
            sSQLrec.Tables.Add(dt)

            ' "tblUnit" stays in the DataSet; only the grid switches to the imported table.
            DG_Unit.DataSource = sSQLrec.Tables("Customer")

            flagImport = True
        Else
            PopupWait.Close()
        End If

    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The new-row placeholder has no bound DataRowView yet, so it is skipped. Deleting only marks
    ''' the row, and the database changes at save.
    ''' </summary>
    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        If DG_Unit.CurrentRow Is Nothing OrElse DG_Unit.CurrentRow.IsNewRow Then Exit Sub
        CType(DG_Unit.CurrentRow.DataBoundItem, DataRowView).Delete()

    End Sub

    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click

        Dim STRSql As String = "delete from unit"
        Dim SqlCmd As New SqlCommandBuilder(sSQLda)
        ' GetChanges is Nothing when no table has added, changed or deleted rows. The handler then
        ' goes straight to the reload.
        changes = sSQLrec.GetChanges
        If changes IsNot Nothing Then
            If flagImport = True Then
                Dim tr As SqlTransaction = Nothing
                Try
                    SqlConn = Conn.OpenConnection("")
                    tr = SqlConn.BeginTransaction()
                    ' The whole unit table is deleted first. Every imported row is in the Added
                    ' state, so the Update below inserts them all, and the import replaces the
                    ' list rather than merging with it. Both run in one transaction, so a refused
                    ' insert undoes the delete.
                    Dim cmdDelete As New SqlCommand(STRSql, SqlConn, tr)
                    cmdDelete.ExecuteNonQuery()
                    ' The builder's generated commands take their connection and transaction from
                    ' the SelectCommand, so this puts the inserts inside tr.
                    sSQLda.SelectCommand.Connection = SqlConn
                    sSQLda.SelectCommand.Transaction = tr
                    ' Only the Customer rows are sent; deletions marked in "tblUnit" by the import
                    ' are already covered by the delete statement.
                    sSQLda.Update(changes.Tables("Customer"))
                    tr.Commit()
                    Conn.CloseConnection(SqlConn)
                    MsgBox("Update Success")

                Catch ex As SqlException
                    If tr IsNot Nothing Then tr.Rollback()
                    Dim msg As String = ""
                    ' The server message is matched case-insensitively by substring: a duplicate
                    ' key, a NULL into a required column, and truncated data each get their own
                    ' message, and anything else gets a generic one.
                    If InStr(UCase(ex.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                        msg = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                        msg = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(ex.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                        msg = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                    Else
                        msg = "Other Error is Not Save"
                    End If
                    MessageBox.Show(msg, "ZenneLin")
                    Conn.CloseConnection(SqlConn)
                    ' Leaving here skips the reload, so the imported rows stay in the grid for
                    ' another attempt.
                    Exit Sub
                Finally

                End Try
            Else
                Try
                    ' Uses the adapter's own connection; if that connection is closed, the adapter
                    ' opens it for the update and closes it again.
                    sSQLda.Update(sSQLrec.Tables("tblUnit"))
                    MsgBox("Update Success")

                Catch ex As SqlException
                    Dim msg As String = ""
                    If InStr(UCase(ex.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                        msg = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                        msg = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(ex.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                        msg = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                    Else
                        msg = "Other Error is Not Save"
                    End If
                    MessageBox.Show(msg, "ZenneLin")
                    Conn.CloseConnection(SqlConn)
                    ' Leaving here keeps the user's pending edits in the grid.
                    Exit Sub
                Catch dbex As DBConcurrencyException
                    MessageBox.Show("Data was changed by another user. The grid is reloaded.", "ZenneLin")
                    Conn.CloseConnection(SqlConn)
                Finally

                End Try
            End If

        End If
        ' Clear empties every table in the DataSet, including an imported one, before Fill adds
        ' fresh rows.
        sSQLrec.Clear()
        Set_DataGrid()
        txt_filename.Text = ""
        flagImport = False
    End Sub

    Private Sub btAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btAdd.Click
        ' The last grid row is the new-row placeholder, so moving there lets typing start a new
        ' record.
        Dim row As Integer = DG_Unit.Rows.Count - 1
        DG_Unit.CurrentCell = DG_Unit.Rows(row).Cells(0)
    End Sub

    ''' <summary>
    ''' Creates the download folder if needed and streams the response into filename, overwriting
    ''' any file already there.
    ''' </summary>
    Private Sub Download_File(ByVal str_url As String, ByVal filename As String)

        Dim paths As String

        Dim url As Uri = New Uri(str_url)
        paths = My.Application.Info.DirectoryPath & "\download\"
        Try
            Dim request As System.Net.HttpWebRequest
            Dim response As System.Net.HttpWebResponse = Nothing
            Dim reader As System.IO.Stream
            Try
                If Not Directory.Exists(paths) Then
                    MkDir(paths)
                End If

                request = DirectCast(WebRequest.Create(url), System.Net.HttpWebRequest)
                response = DirectCast(request.GetResponse(), System.Net.HttpWebResponse)
                reader = response.GetResponseStream()

                ' The array has 4097 elements, but each Read asks for at most 4096 bytes.
                Dim buf(4096) As Byte

                Dim fstream As New FileStream(filename, FileMode.Create)
                Dim rb As Integer
                Do
                    rb = reader.Read(buf, 0, 4096)
                    If (rb > 0) Then
                        fstream.Write(buf, 0, rb)
                    End If
                Loop While (rb > 0)
                fstream.Close()
                reader.Close()
                response.Close()

            Catch ex As Exception
                ' Failures are shown rather than thrown; the caller relies on File.Exists
                ' afterwards.
                MessageBox.Show(ex.Message, "Warning!!")
            End Try
        Finally

        End Try

    End Sub

    Private Sub btSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btSearch.Click
        gbSearch.Visible = True
    End Sub

    ''' <summary>
    ''' For Each only bounds the number of tries; the row checked is intcount. Running past the last
    ''' row throws, and the catch resets intcount to 0, so the search wraps to the top. For example,
    ''' with 5 rows and intcount 3, the tries check rows 3 and 4, then index 5 throws and resets,
    ''' then rows 0 and 1. On a match, intcount moves past it so the next click finds the following
    ''' match.
    ''' </summary>
    Private Sub btSearchGB_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btSearchGB.Click

        If cbSearch.Text = "Code" Then
            For Each row As DataGridViewRow In DG_Unit.Rows
                Try

                    If IsDBNull(DG_Unit.Rows(intcount).Cells(0).Value) = False Then
                        If InStr(UCase(DG_Unit.Rows(intcount).Cells(0).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            DG_Unit.CurrentCell = DG_Unit.Item(0, intcount)
                            intcount += 1
                            Exit For
                        End If
                    End If
                    intcount += 1
                Catch ex As Exception
                    intcount = 0
                End Try
            Next
        ElseIf cbSearch.Text = "Name" Then
            ' Same search as the code branch, but on the second column.
            For Each row As DataGridViewRow In DG_Unit.Rows
                Try

                    If IsDBNull(DG_Unit.Rows(intcount).Cells(1).Value) = False Then
                        If InStr(UCase(DG_Unit.Rows(intcount).Cells(1).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            DG_Unit.CurrentCell = DG_Unit.Item(1, intcount)
                            intcount += 1
                            Exit For
                        End If
                    End If
                    intcount += 1
                Catch ex As Exception
                    intcount = 0
                End Try
            Next
        End If
    End Sub
    ''' <summary>
    ''' Hides the search panel; intcount is kept, so a later search resumes where the last one
    ''' stopped.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        txSearch.Text = ""
        gbSearch.Visible = False
    End Sub
End Class
