' Keeps the RFPROVINCE table in a grid form, where rows can be edited, added or deleted, or
' replaced as a whole from a fixed-width text file. The load event fills the shared DataSet and
' adapter first, and saving relies on both of them. flagImport picks how a save runs: grid edits
' go back through the adapter, while an import deletes every stored row and then inserts the file
' rows inside one transaction. After each save that is not refused, the data is cleared and
' reloaded. A search panel steps through grid rows, and a counter keeps its place from one click
' to the next.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net
Imports System.Data
Imports eman.MALibrary.DateTimeLib
Imports eman.MALibrary.StringLib

Public Class Master_Province
    Inherits System.Windows.Forms.Form

    '<<Class Varible>>
    Dim Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' Holds the loaded rows in table "country" and, after an import, the file rows in table
    ''' "Customer". Saving reads pending changes from both tables.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    ''' <summary>
    ''' The select command this adapter gets in Set_DataGrid is the base from which the save
    ''' handler's SqlCommandBuilder derives insert, update and delete statements.
    ''' </summary>
    Dim sSQLda As New SqlDataAdapter
    Dim changes As DataSet
    Dim dt As DataTable = New DataTable()
    Dim dr As DataRow
    ''' <summary>
    ''' True only between a finished import and the next reload, and it sends the save handler to
    ''' the delete-then-insert path.
    ''' </summary>
    Dim flagImport As Boolean = False
    ''' <summary>
    ''' The row index where the next search click starts, kept across clicks so repeated searches
    ''' move on to later matches.
    ''' </summary>
    Dim intcount As Integer = 0
    Private Sub Set_DataGrid()
        Try
            SqlConn = Conn.OpenConnection("")
            strsql = " Select * from RFPROVINCE "
            sSQLda = Conn.SelectDataAdapter(strsql, "country", SqlConn)
            ' Fill adds to any rows already in "country", so the save handler clears the DataSet
            ' before calling this again.
            sSQLda.Fill(sSQLrec, "country")
            DG_Country.DataSource = sSQLrec.Tables("country")

            Conn.CloseConnection(SqlConn)
            With DG_Country
                .Columns(0).Width = 150
                .Columns(1).Width = 250
            End With
            Conn.CloseConnection(SqlConn)
        Catch Ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
        ' Reset even when loading failed, so a later save treats the grid as plain edits, not an
        ' import.
        flagImport = False
    End Sub
    Private Sub btn_browe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_browe.Click
        OPFile.InitialDirectory = Environment.CurrentDirectory

        OPFile.Title = "Open Text File"
        OPFile.Filter = "Text files (*.txt)|*.txt"
        OPFile.FilterIndex = 1
        OPFile.RestoreDirectory = True
        If OPFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txt_filename.Text = OPFile.FileName
        End If
    End Sub

    Private Sub Master_country_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Set_DataGrid()
    End Sub
    Private Sub btn_Import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Import.Click
        Dim sProvince, fileName, line, Desc As String
        Dim iFile As Short
        Dim I As Integer = 0
        ' Marks the bound rows as deleted, walking backward so the row indexes still to be visited
        ' do not shift; Count - 2 leaves out the last grid row.
        For row As Integer = DG_Country.Rows.Count - 2 To 1 Step -1
            CType(DG_Country.Rows(row).DataBoundItem, DataRowView).Delete()
        Next
        PopupWait.Show()
        ' With no file chosen, the reference file is downloaded into the application's download
        ' folder and that path is used.
        If Trim(txt_filename.Text) = "" Then
            Dim urls As String = "http://tiffalive.tiffaedi.com/cusref/REFPRVDWL.TXT"
            Dim saveTo As String = My.Application.Info.DirectoryPath + "\download\" + "REFPRVDWL.TXT"
            Download_File(urls, saveTo)
            txt_filename.Text = saveTo
        End If


        fileName = txt_filename.Text
        ' If the download failed or the path is wrong, the import stops here with no rows added,
        ' and flagImport keeps its old value.
        If Not File.Exists(fileName) Then PopupWait.Close() : Exit Sub

        iFile = FreeFile()
        ' A new table named "Customer" with two string columns gets the file rows, apart from the
        ' loaded "country" table.
        dt = New DataTable("Customer")
        Dim column As DataColumn

        FileOpen(iFile, fileName, OpenMode.Input, OpenAccess.[Read], OpenShare.[Default])
        column = New DataColumn("PROVINCE")
        column.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(column)
        column = New DataColumn("DESCR")
        column.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(column)
        Do Until EOF(iFile) = True
            ' Read line from file into variable.
            dr = dt.NewRow()
            line = LineInput(iFile)
            ' Fixed-width layout: for a 40-character line, characters 1–2 become PROVINCE and
            ' characters 3–37 become DESCR, both trimmed, and the last three are ignored. A short
            ' line gives shorter or empty values instead of an error.
            sProvince = Trim(Mid(line, 1, 2))
            Desc = Trim(Mid(line, 3, 35))

            dr("PROVINCE") = sProvince
            dr("DESCR") = Desc
            dt.Rows.Add(dr)
        Loop
        PopupWait.Close()
        FileClose(iFile)


        ' Any table left by an earlier import is removed first, because a DataSet cannot hold two
        ' tables with the same name.
        If sSQLrec.Tables.Contains("Customer") Then sSQLrec.Tables.Remove("Customer")
        sSQLrec.Tables.Add(dt)
        DG_Country.DataSource = sSQLrec.Tables("Customer")
    
        flagImport = True

    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        If DG_Country.CurrentRow Is Nothing OrElse DG_Country.CurrentRow.IsNewRow Then Exit Sub
        CType(DG_Country.CurrentRow.DataBoundItem, DataRowView).Delete()
    End Sub

    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        ' Save data in table
        Dim cb As SqlCommandBuilder
        Dim sSQL As String = ""
        ' With an import pending, every RFPROVINCE row is deleted before the imported rows are
        ' inserted, so the file replaces the whole table; a refused insert undoes the delete.
        sSQL = "delete from RFPROVINCE"
        ' Built here so the adapter has insert, update and delete commands for either save path.
        cb = New SqlCommandBuilder(sSQLda)

        ' Nothing is returned when no row was added, changed or deleted; the save then skips to
        ' reloading the grid.
        changes = sSQLrec.GetChanges
        If changes IsNot Nothing Then
            If flagImport = True Then
                Dim tr As SqlTransaction = Nothing
                Try
                    SqlConn = Conn.OpenConnection("")
                    tr = SqlConn.BeginTransaction()
                    ' Update Data Has Delete
                    Dim cmdDelete As New SqlCommand(sSQL, SqlConn, tr)
                    cmdDelete.ExecuteNonQuery()
                    ' Imported rows are all newly added, so this call only issues inserts, built
                    ' from the columns of the RFPROVINCE select, in the same transaction as the delete.
                    sSQLda.SelectCommand.Connection = SqlConn
                    sSQLda.SelectCommand.Transaction = tr
                    sSQLda.Update(changes.Tables("Customer"))
                    tr.Commit()
                    Conn.CloseConnection(SqlConn)
                    MsgBox("Update Success")

                Catch SQLE As SqlException
                    ' Undoes the delete too, so the stored rows stay as they were when any insert
                    ' fails.
                    If tr IsNot Nothing Then tr.Rollback()
                    Dim msg As String = ""

                    ' The message shown is chosen by matching text in the server's error message;
                    ' anything unmatched gets a generic one.
                    If InStr(UCase(SQLE.Message), "DUPLICATE", vbTextCompare) > 0 Then
                        msg = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(SQLE.Message), "CANNOT INSERT THE VALUE NULL", vbTextCompare) > 0 Then
                        msg = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(SQLE.Message), "TRUNCATED", vbTextCompare) > 0 Then
                        msg = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"

                    Else
                        msg = "Other Error is Not Save"
                    End If
                    MessageBox.Show(msg, "ZenneLin")
                    Conn.CloseConnection(SqlConn)
                    Exit Sub
                End Try
            Else
                Try
                    ' Sends the grid's added, edited and deleted rows through the builder-made
                    ' commands on the adapter's own connection.
                    sSQLda.Update(sSQLrec.Tables("country"))
                    MsgBox("Update Success")

                Catch SQLE As SqlException
                    Dim msg As String = ""

                    If (InStr(UCase(SQLE.Message), "DUPLICATE", vbTextCompare) > 0) Then
                        msg = "Data Duplicate is Not Save"
                    ElseIf (InStr(UCase(SQLE.Message), "CANNOT INSERT THE VALUE NULL", vbTextCompare) > 0) Then
                        msg = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                    Else
                        msg = "Other Error is Not Save"
                    End If
                    MessageBox.Show(msg, "ZenneLin")
                    Conn.CloseConnection(SqlConn)
                    Exit Sub
                Catch dbex As DBConcurrencyException
                    MessageBox.Show("Data was changed by another user. The grid is reloaded.", "ZenneLin")
                    Conn.CloseConnection(SqlConn)
                End Try
            End If
        End If

        ' Clears both tables so the reload does not add stored rows on top of the old ones.
        sSQLrec.Clear()
        Set_DataGrid()
        txt_filename.Text = ""

    End Sub

    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        ' Puts the current cell in the first column of the last grid row, so the user can type a
        ' new entry there.
        Dim Y As Integer = DG_Country.Rows.Count - 1
        DG_Country.CurrentCell = DG_Country.Rows(Y).Cells(0)
    End Sub
    Private Sub Download_File(ByVal str_url As String, ByVal filename As String)
        Dim _requestGet As HttpWebRequest
        Dim _response As HttpWebResponse
        Dim _streamGet As Stream
        Dim fstream As Stream
        Dim NEWDir As String
        Dim uriString = New System.Uri(str_url)
        NEWDir = My.Application.Info.DirectoryPath + "\download\"

        Try

            ' The folder is created if needed, because FileStream cannot create the missing folder
            ' in the target path.
            If Not System.IO.Directory.Exists(NEWDir) Then
                MkDir(NEWDir)
            End If
            _requestGet = WebRequest.Create(uriString)
            _response = _requestGet.GetResponse()
            _streamGet = _response.GetResponseStream

            Dim buf(4096) As Byte
            Dim sz As Integer
            fstream = New FileStream(filename, FileMode.Create)
            ' Copies the response in blocks of up to 4096 bytes, writing only the count Read
            ' returns, until Read returns 0 at the end of the stream.
            Do
                sz = _streamGet.Read(buf, 0, 4096)
                If sz > 0 Then fstream.Write(buf, 0, sz)
            Loop While sz > 0
            fstream.Close()
            _streamGet.Close()
            _response.Close()
        Catch ex As Exception
            ' On failure only a message is shown; the caller still uses the path, and the import's
            ' File.Exists check stops it.
            MessageBox.Show(ex.Message, "Warning!!")
        Finally

        End Try
    End Sub

    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click
        gbSearch.Visible = True
    End Sub

    Private Sub btSearchGB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearchGB.Click
        ' Matching is a case-insensitive substring check on the code column or the name column,
        ' picked by the combo box text.
        If cbSearch.Text = "Code" Then
            For Each dr As DataGridViewRow In DG_Country.Rows
                Try
                    ' Indexes by intcount rather than by the loop variable, so the scan starts
                    ' where the last match left off. Null cells are skipped.
                    If Not IsDBNull(DG_Country.Rows(intcount).Cells(0).Value) Then
                        If InStr(UCase(DG_Country.Rows(intcount).Cells(0).Value), UCase(txSearch.Text), vbTextCompare) > 0 Then
                            DG_Country.CurrentCell = DG_Country(0, intcount)
                            intcount += 1
                            Exit For
                        End If
                    End If
                    intcount += 1
                Catch ex As Exception
                    ' Reading past the last row throws, which resets the cursor to 0, so the
                    ' search wraps to the top of the grid.
                    intcount = 0
                End Try
            Next
        ElseIf cbSearch.Text = "Name" Then
            For Each dr As DataGridViewRow In DG_Country.Rows
                Try
                    If Not IsDBNull(DG_Country.Rows(intcount).Cells(1).Value) Then
                        If InStr(UCase(DG_Country.Rows(intcount).Cells(1).Value), UCase(txSearch.Text), vbTextCompare) > 0 Then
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

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Clears the search term and hides the panel; intcount keeps its value, so a new search
        ' goes on from the same row.
        txSearch.Text = ""
        gbSearch.Visible = False
    End Sub
End Class
