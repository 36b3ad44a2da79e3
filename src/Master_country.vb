' Shows the country table in a grid where rows can be edited, deleted or added, and can replace
' the whole table with codes read from a fixed-width text file. Set_DataGrid fills the shared
' DataSet sSQLrec through the adapter sSQLda, and the save handler later sends changes back
' through that same adapter. Import builds a separate "Customer" table in sSQLrec, binds the grid
' to it and sets flagImport, which makes the next save empty the country table and insert the
' imported rows in one transaction. If no file is named, import first downloads a reference file
' into a download folder beside the application. Search walks the grid from a row index kept
' between clicks.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net


Public Class Master_country

    Dim Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' Holds the "country" table loaded from the database and, after an import, the "Customer"
    ''' table; both save paths take their pending changes from here.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    Dim sSQLda As New SqlDataAdapter
    Dim changes As DataSet
    Dim dt As New DataTable
    Dim dr As DataRow
    ''' <summary>
    ''' True while the grid shows imported rows; it selects the delete-then-insert path on save and
    ''' is cleared by every reload.
    ''' </summary>
    Dim flagImport As Boolean = False
    ''' <summary>
    ''' Row index where the next search click resumes, kept across clicks so repeated searches step
    ''' on to later matches.
    ''' </summary>
    Dim intcount As Integer = 0

    ''' <summary>
    ''' Fill adds to whatever rows sSQLrec already holds, which is why the save handler clears it
    ''' before calling here. Any failure, including setting the two column widths, only closes the
    ''' connection.
    ''' </summary>
    Private Sub Set_DataGrid()
        Try
            SqlConn = Conn.OpenConnection("")
            strsql = " Select * from country "

            sSQLda = Conn.SelectDataAdapter(strsql, "country", SqlConn)
            sSQLda.Fill(sSQLrec, "country")
            With DG_Country
                .DataSource = sSQLrec.Tables("country")
            End With
            Conn.CloseConnection(SqlConn)
            With DG_Country
                .Columns(0).Width = 150
                .Columns(1).Width = 250
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
        ' Reset even after a failed load, so a later save treats the grid as the database table
        ' rather than as an import.
        flagImport = False
    End Sub

    Private Sub btn_browe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_browe.Click
        OPFile.InitialDirectory = Environment.CurrentDirectory
        OPFile.Title = "Open Text File"
        OPFile.Filter = "Text files (*.txt)|*.txt"
        OPFile.FilterIndex = 1
        OPFile.RestoreDirectory = True
        If OPFile.ShowDialog = Windows.Forms.DialogResult.OK Then
            txt_filename.Text = OPFile.FileName
        End If
    End Sub

    Private Sub Master_country_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Set_DataGrid()
    End Sub

    Private Sub btn_Import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Import.Click
        Dim strFile As String = txt_filename.Text
        Dim i As Integer
        ' Counts down so indexes stay valid as rows are removed; starting at Count - 2 skips the
        ' trailing new-row placeholder, and row 0 is not touched.
        For i = DG_Country.Rows.Count - 2 To 1 Step -1
            CType(DG_Country.Rows(i).DataBoundItem, DataRowView).Delete()
        Next
        PopupWait.Show()
        ' An empty path means the reference file is downloaded into the download folder and
        ' imported instead.
        If Trim(txt_filename.Text) = "" Then
            Dim str_url, filename As String
            str_url = "http://edi-ref.example/cusref/REFICC.TXT"
            filename = My.Application.Info.DirectoryPath & "\download\" & "REFICC.txt"
            Call Download_File(str_url, filename)
            txt_filename.Text = filename
            strFile = txt_filename.Text
        End If
        ' When the file is missing, for example because the download failed before creating it,
        ' only the wait popup is closed.
        If File.Exists(strFile) Then
            Dim tempData As String
            Dim FileNum As Short = FreeFile()
            Dim code As String
            ' The save handler finds this table by the name "Customer", so the two must match.
            dt = New DataTable("Customer")
            FileOpen(FileNum, strFile, OpenMode.Input, OpenAccess.Read)
            Dim colCountry_Code As DataColumn = New DataColumn("country_code")
            colCountry_Code.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(colCountry_Code)
            Dim colCountry_name As DataColumn = New DataColumn("country_name")
            colCountry_name.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(colCountry_name)
            Do While Not EOF(FileNum)
                dr = dt.NewRow
                tempData = LineInput(FileNum)
                ' Each line is fixed-width: characters 1–2 are the code and the next 35 the name,
                ' both trimmed. For "THThailand" padded with spaces, code is "TH" and name
                ' "Thailand"; a blank line gives a row with empty code and name.
                code = Trim(Mid(tempData, 1, 2))
                Dim name As String = Trim(Mid(tempData, 3, 35))
                dr.Item("country_code") = code
                dr.Item("country_name") = name
                dt.Rows.Add(dr)
            Loop
            PopupWait.Close()
            Dim filenums(0) As Integer
            filenums(0) = FileNum
            FileClose(filenums)

            ' Tables.Add rejects a second table with the same name, so an earlier import is
            ' removed first and the button can be pressed again.
            If sSQLrec.Tables.Contains("Customer") Then sSQLrec.Tables.Remove("Customer")
            sSQLrec.Tables.Add(dt)
            DG_Country.DataSource = sSQLrec.Tables("Customer")
            flagImport = True
        Else
            PopupWait.Close()
        End If
    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        If DG_Country.CurrentRow Is Nothing OrElse DG_Country.CurrentRow.IsNewRow Then Exit Sub
        CType(DG_Country.CurrentRow.DataBoundItem, DataRowView).Delete()
    End Sub

    ''' <summary>
    ''' After an import, the country table is emptied and the imported rows inserted inside one
    ''' transaction; otherwise the grid's edits go straight to country. A save that gets through
    ''' clears sSQLrec and reloads from the database.
    ''' </summary>
    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        Dim strsqlD As String
        strsqlD = "delete from country"
        Dim cb As SqlCommandBuilder = New SqlCommandBuilder(sSQLda)
        ' GetChanges returns Nothing when nothing is pending, and the handler then goes straight
        ' to the reload.
        changes = sSQLrec.GetChanges
        If Not changes Is Nothing Then
            If flagImport = True Then
                Dim tr As SqlTransaction = Nothing
                Try
                    SqlConn = Conn.OpenConnection("")
                    tr = SqlConn.BeginTransaction()
                    Dim cmdDelete As New SqlCommand(strsqlD, SqlConn, tr)
                    ' Every existing country row is removed first, so afterwards the table holds
                    ' the imported rows.
                    cmdDelete.ExecuteNonQuery()
                    ' A refused insert undoes the delete with it.
                    sSQLda.SelectCommand.Connection = SqlConn
                    sSQLda.SelectCommand.Transaction = tr
                    ' Imported rows are all in Added state, so each becomes an insert; the
                    ' commands are built from the adapter's select on country, so the imported
                    ' column names have to match that table's columns.
                    sSQLda.Update(changes.Tables("Customer"))
                    tr.Commit()
                    Conn.CloseConnection(SqlConn)
                    MsgBox("Update Success", MsgBoxStyle.OkOnly)
                Catch exSql As SqlException
                    If tr IsNot Nothing Then tr.Rollback()
                    Dim ErrorMessage As String = ""
                    ' The message is chosen by keyword in the server's error text; anything
                    ' unrecognised gets the generic message.
                    If InStr(UCase(exSql.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                        ErrorMessage = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(exSql.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                        ErrorMessage = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(exSql.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                        ErrorMessage = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                    Else
                        ErrorMessage = "Other Error is Not Save"
                    End If
                    MessageBox.Show(ErrorMessage, "ZenneLin")
                    Conn.CloseConnection(SqlConn)
                    ' Leaving here skips the reload, so the grid keeps the unsaved rows for
                    ' another try.
                    Exit Sub
                End Try

            Else
                Try
                    ' Sends the country table's pending inserts, updates and deletes over the
                    ' adapter's own connection.
                    sSQLda.Update(sSQLrec.Tables("country"))
                    MsgBox("Update Success", MsgBoxStyle.OkOnly)
                Catch exSql As SqlException
                    Dim ErrorMessage As String = ""
                    If InStr(UCase(exSql.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                        ErrorMessage = "Data Duplicate is Not Save"
                    ElseIf InStr(UCase(exSql.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                        ErrorMessage = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                    Else
                        ErrorMessage = "Other Error is Not Save"
                    End If
                    MessageBox.Show(ErrorMessage, "ZenneLin")
                    Conn.CloseConnection(SqlConn)
                    Exit Sub
                Catch dbex As DBConcurrencyException
                    MessageBox.Show("Data was changed by another user. The grid is reloaded.", "ZenneLin")
                    Conn.CloseConnection(SqlConn)
                End Try
            End If
        End If
        ' Clearing first keeps Fill from adding the reloaded rows onto the old ones.
        sSQLrec.Clear()
        Call Set_DataGrid()
        txt_filename.Text = ""
    End Sub

    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        ' Moves focus to the last grid row, which is the new-row placeholder when adding rows is
        ' allowed, so typing starts a new record.
        Dim row As Integer = DG_Country.Rows.Count - 1
        DG_Country.CurrentCell = DG_Country.Rows(row).Cells(0)

    End Sub

    ''' <summary>
    ''' Streams the response to filename, creating the download folder first; errors are only shown
    ''' in a message box, so the caller goes by whether the file exists.
    ''' </summary>
    Private Sub Download_File(ByVal str_url As String, ByVal filename As String)
        Dim uri As New Uri(str_url)
        Dim zfpath As String = My.Application.Info.DirectoryPath & "\download\"

        Try
            If Not Directory.Exists(zfpath) Then 'check folder if exist
                MkDir(zfpath)  'if not exist create folder 
            End If
            Dim WebRequestObject As HttpWebRequest = HttpWebRequest.Create(uri)
            Dim WebResponseObject As HttpWebResponse = WebRequestObject.GetResponse()
            Dim ResponseStream As Stream = WebResponseObject.GetResponseStream
            Dim buffersize As Integer = 4096
            ' VB array bounds are inclusive, so this holds buffersize + 1 bytes; each read fills
            ' at most the first 4096.
            Dim BufferBytes(buffersize) As Byte
            Dim FileStreamObj As FileStream = New FileStream(filename, FileMode.Create)
            Dim BytesRead As Integer
            Do
                BytesRead = ResponseStream.Read(BufferBytes, 0, buffersize)
                ' Writes only the bytes actually read; a zero count marks the end of the stream
                ' and ends the loop.
                If (BytesRead > 0) Then FileStreamObj.Write(BufferBytes, 0, BytesRead)
            Loop While BytesRead > 0
            FileStreamObj.Close()
            ResponseStream.Close()
            WebResponseObject.Close()
        Catch Ex As Exception
            MessageBox.Show(Ex.Message, "Warning!!")
        Finally

        End Try
    End Sub

    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click
        gbSearch.Visible = True
    End Sub

    ''' <summary>
    ''' The For Each only caps the number of steps; the row tested is intcount. A case-insensitive
    ''' match selects the cell and leaves intcount one past it, so the next click finds the
    ''' following match. Once intcount passes the last row the indexing throws and the catch resets
    ''' it to 0, so the search wraps to the top.
    ''' </summary>
    Private Sub btSearchGB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearchGB.Click
        If cbSearch.Text = "Code" Then
            For Each Row As DataGridViewRow In DG_Country.Rows
                Try
                    If Not IsDBNull(DG_Country.Rows(intcount).Cells(0).Value) Then
                        If InStr(UCase(DG_Country.Rows(intcount).Cells(0).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            DG_Country.CurrentCell = DG_Country(0, intcount)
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
            ' Same scan as for codes, on the name column.
            For Each Row As DataGridViewRow In DG_Country.Rows
                Try
                    If Not IsDBNull(DG_Country.Rows(intcount).Cells(1).Value) Then
                        If InStr(UCase(DG_Country.Rows(intcount).Cells(1).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            DG_Country.CurrentCell = DG_Country(1, intcount)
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
    ''' intcount is kept, so a later search resumes where the last one stopped.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        txSearch.Text = ""
        gbSearch.Visible = False
    End Sub
End Class
