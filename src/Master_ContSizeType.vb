Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.Sql
Imports System
Imports System.IO
Imports System.Net
Imports Microsoft.VisualBasic

Public Class Master_ContSizeType
    ''' <summary>
    ''' Shared helper built from modGParam.StrConn; every load and save opens and closes
    ''' modGParam.SqlConn through it.
    ''' </summary>
    Dim Conn As New Cls_connection(modGParam.StrConn)
    ''' <summary>
    ''' Holds the REFCTC table loaded for the grid and, after an import, a second table named
    ''' "Customer" built from the text file; Save reads its changes from here.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    ''' <summary>
    ''' Replaced on each Set_DataGrid call; Save builds its insert, update and delete commands from
    ''' this adapter's select.
    ''' </summary>
    Dim sSQLda As New SqlDataAdapter
    Dim changes As DataSet
    Dim dt As New DataTable 'สร้าง table
    Dim dr As DataRow
    ''' <summary>
    ''' Chooses the Save path: True only after a file import has filled the grid, and reset to False
    ''' by each reload.
    ''' </summary>
    Dim flagImport As Boolean = False
    Dim intcount As Integer = 0

    ''' <summary>
    ''' Loads all REFCTC rows into sSQLrec and binds them to the grid. Fill adds rows to an existing
    ''' table, so callers clear sSQLrec first, as Save does. Any error is swallowed after closing
    ''' the connection, which leaves the grid unbound.
    ''' </summary>
    Private Sub Set_DataGrid()
        Try
            modGParam.SqlConn = Conn.OpenConnection("")

            modGParam.strsql = " Select * from REFCTC "

            sSQLda = Conn.SelectDataAdapter(modGParam.strsql, "REFCTC", modGParam.SqlConn)
            sSQLda.Fill(sSQLrec, "REFCTC")

            With DG_Country
                .DataSource = sSQLrec.Tables("REFCTC")

            End With

            Conn.CloseConnection(modGParam.SqlConn)
            ' Later assignments win, so column 0 ends at 100 and column 1 at 100.
            With DG_Country
                .Columns(0).Width = 100
                .Columns(1).Width = 250
                .Columns(0).Width = 100
                .Columns(1).Width = 100
                .Columns(0).Width = 100
            End With
            Conn.CloseConnection(modGParam.SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(modGParam.SqlConn)
        End Try
        ' Ensures that after any reload, Save sends grid edits straight to REFCTC instead of
        ' replacing the table.
        Me.flagImport = False
    End Sub

    ''' <summary>
    ''' Only fills txt_filename; nothing is read until Import is clicked.
    ''' </summary>
    Private Sub btn_browe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_browe.Click
        OPFile.InitialDirectory = System.Environment.CurrentDirectory
        OPFile.Title = "Open Text File"
        OPFile.Filter = "Text files (*.txt)|*.txt"
        OPFile.FilterIndex = 1
        OPFile.RestoreDirectory = True
        If OPFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txt_filename.Text = OPFile.FileName

        End If
    End Sub

    Private Sub Master_country_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'รายละเอียดข้อมูล Grid
        Call Set_DataGrid()
    End Sub

    ''' <summary>
    ''' Replaces the grid contents with rows parsed from a fixed-width text file, downloading the
    ''' file first when no name is given. Save then writes them over REFCTC.
    ''' </summary>
    Private Sub btn_Import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Import.Click
        Dim s As String
        Dim CTRCDE As String
        Dim CTRDSC As String
        Dim CTRSIZ As String
        Dim DTESTR As String
        Dim DTEFIN As String
        Dim filename As String = txt_filename.Text
        Dim Customer As String
        Dim intFileNumber As Integer = 0

        ' Walks backward so removing a row does not shift the indexes still to visit; it starts at
        ' Count - 2, above the last row, which btAdd treats as the new-row entry. Each Delete
        ' marks the bound row Deleted.
        For i As Integer = DG_Country.Rows.Count - 2 To 1 Step -1
            CType(DG_Country.Rows(i).DataBoundItem, DataRowView).Delete()
        Next

        ' Display the PopupWait form.
        PopupWait.Show()

        ' An empty name means the file is fetched into the application's download folder, and that
        ' path is then used as the source.
        If Trim(txt_filename.Text) = "" Then
            Dim str_sourceURL As String = "http://refdata.example/cusref/REFCTC.TXT"
            Dim str_Localfile As String = My.Application.Info.DirectoryPath + "\download\REFCTC.txt"
            Call Download_File(str_sourceURL, str_Localfile)

            txt_filename.Text = str_Localfile
            filename = txt_filename.Text
        End If
        ' Also covers a failed download, since Download_File only shows a message and returns.
        If File.Exists(filename) Then

            Dim intSourceF As Short = FreeFile()    '  Get first free file number.
            ' A fresh table each import; every row added to it is in the Added state, so
            ' GetChanges in Save reports every line.
            dt = New DataTable("Customer")

            ' Register  the name and open the file for input.
            FileOpen(intSourceF, filename, OpenMode.Input, OpenAccess.Read)

            ' Add five column objects to the table.
            Dim Column As DataColumn = New DataColumn("CTRCDE")
            Column.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(Column)
            Dim Column1 As DataColumn = New DataColumn("CTRDSC")
            Column1.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(Column1)
            Dim Column2 As DataColumn = New DataColumn("CTRSIZ")
            Column2.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(Column2)
            Dim Column6 As DataColumn = New DataColumn("DTESTR")
            Column6.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(Column6)
            Dim Column5 As DataColumn = New DataColumn("DTEFIN")
            Column5.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(Column5)

            ' Each line, blank ones included, becomes one row.
            While Not EOF(intSourceF)
                dr = dt.NewRow
                s = LineInput(intSourceF)
                ' Fixed columns: 1-4 code, 5-129 description, 130-154 size, 176-183 start, 184-191
                ' finish; characters 155-175 are skipped. Mid returns an empty string past the end
                ' of the line, so a 150-character line gives a size from positions 130-150 and
                ' empty dates.
                CTRCDE = Trim(Mid(s, 1, 4))
                CTRDSC = Trim(Mid(s, 5, 125))
                CTRSIZ = Trim(Mid(s, 130, 25))
                DTESTR = Trim(Mid(s, 176, 8))
                DTEFIN = Trim(Mid(s, 184, 8))

                dr("CTRCDE") = CTRCDE
                dr("CTRDSC") = CTRDSC
                dr("CTRSIZ") = CTRSIZ
                dr("DTESTR") = DTESTR
                dr("DTEFIN") = DTEFIN
                dt.Rows.Add(dr)

            End While
            PopupWait.Close()
            Dim FileNumb(0) As Integer
            FileNumb(0) = intSourceF
            FileClose(FileNumb)

            ' A second import would otherwise fail, because a DataSet cannot hold two tables with
            ' the same name.
            If sSQLrec.Tables.Contains("Customer") Then sSQLrec.Tables.Remove("Customer")
            sSQLrec.Tables.Add(dt)
            Me.DG_Country.DataSource = sSQLrec.Tables("Customer")

            Me.flagImport = True
        Else
            PopupWait.Close()
        End If
    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only marks the row Deleted; the database changes when Save runs.
    ''' </summary>
    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        If DG_Country.CurrentRow Is Nothing OrElse DG_Country.CurrentRow.IsNewRow Then Exit Sub
        CType(DG_Country.CurrentRow.DataBoundItem, DataRowView).Delete()
    End Sub

    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        Dim sSQLC As String
        sSQLC = "delete from REFCTC"
        ' The builder produces the insert, update and delete commands from sSQLda's select.
        Dim sSQLb As New SqlCommandBuilder(sSQLda)

        changes = sSQLrec.GetChanges()
        ' With no pending changes, Save just reloads the grid.
        If changes IsNot Nothing Then
            ' The import path empties REFCTC and inserts every imported row in one transaction.
            If Me.flagImport = True Then
                Dim tr As SqlTransaction = Nothing
                Try

                    SqlConn = Conn.OpenConnection("")
                    tr = modGParam.SqlConn.BeginTransaction()

                    Dim cmdDelete As New SqlCommand(sSQLC, modGParam.SqlConn, tr)
                    cmdDelete.ExecuteNonQuery()

                    ' Updating the copy leaves every row Added after a refused save, so the next Save
                    ' deletes the table again and sends the whole list; the delete is undone with it.
                    sSQLda.SelectCommand.Connection = modGParam.SqlConn
                    ' The builder's commands take their connection and transaction from the select
                    ' command, so the inserts join the same transaction as the delete.
                    sSQLda.SelectCommand.Transaction = tr
                    sSQLda.Update(changes.Tables("Customer"))
                    tr.Commit()

                    Conn.CloseConnection(modGParam.SqlConn)
                    MsgBox("Update Success")
                Catch exSQL As SqlException
                    ' Rolling back restores the deleted rows when any insert fails.
                    If tr IsNot Nothing Then tr.Rollback()
                    Dim strErrorMessage As String = ""
                    ' The SQL Server message text is matched to choose a message for a duplicate
                    ' key, a null in a required column or an oversized value.
                    If InStr(UCase(exSQL.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                        strErrorMessage = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(exSQL.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                        strErrorMessage = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(exSQL.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                        strErrorMessage = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                    Else
                        strErrorMessage = "Other Error is Not Save"
                    End If
                    MessageBox.Show(strErrorMessage, "ZenneLin")
                    Conn.CloseConnection(modGParam.SqlConn)
                    ' Returning here skips the reload, so the imported rows and flagImport stay in
                    ' place for another Save.
                    Exit Sub
                End Try
            Else
                Try

                    ' Sends the user's adds, edits and deletes on the loaded REFCTC rows.
                    sSQLda.Update(sSQLrec.Tables("REFCTC"))
                    MsgBox("Update Success")
                Catch ex As SqlException
                    Dim strErrorMessage As String = ""
                    If InStr(UCase(ex.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                        strErrorMessage = "Data Duplicate is Not Save"
                    ElseIf InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                        strErrorMessage = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                    Else
                        strErrorMessage = "Other Error is Not Save"
                    End If
                    MessageBox.Show(strErrorMessage, "ZenneLin")
                    Conn.CloseConnection(modGParam.SqlConn)
                    Exit Sub
                Catch ex As DBConcurrencyException
                    MessageBox.Show(ex.Message, "ZenneLin")
                    Conn.CloseConnection(modGParam.SqlConn)
                End Try

            End If

        End If
        ' Clearing first keeps the Fill in Set_DataGrid from mixing fresh rows with the old ones.
        sSQLrec.Clear()
        Set_DataGrid()
        txt_filename.Text = ""
    End Sub

    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        ' The last grid row is the entry for a new row, so focusing its first cell starts a new
        ' record.
        Dim rowIndex As Integer = DG_Country.Rows.Count - 1

        'set the current cell
        DG_Country.CurrentCell = DG_Country.Rows(rowIndex).Cells(0)

    End Sub
    ''' <summary>
    ''' Streams the HTTP response into the given file, creating the download folder first. Errors
    ''' are shown in a message box and not raised, so the caller checks whether the file exists.
    ''' </summary>
    Private Sub Download_File(ByVal str_url As String, ByVal filename As String)
        Dim uriToDownload As New Uri(str_url)
        Dim myRequest As HttpWebRequest
        Dim myReponse As HttpWebResponse
        Dim sRemoteStream As Stream
        Dim strDirectory As String
        strDirectory = My.Application.Info.DirectoryPath + "\download\"

        Try

            If System.IO.Directory.Exists(strDirectory) = False Then
                MkDir(strDirectory)
            End If

            'Create a new web request for the URL. 
            myRequest = CType(HttpWebRequest.Create(uriToDownload), HttpWebRequest)
            myReponse = CType(myRequest.GetResponse, HttpWebResponse)

            sRemoteStream = myReponse.GetResponseStream

            ' A VB array bound of 4096 gives 4097 bytes; each read uses at most 4096 of them.
            Dim bBuffer(4096) As Byte
            Dim iBytesRead As Integer
            Dim fstream As New FileStream(filename, FileMode.Create)

            Do
                ' Read returns 0 once the response stream is exhausted, which ends the loop.
                iBytesRead = sRemoteStream.Read(bBuffer, 0, 4096)

                If iBytesRead > 0 Then
                    fstream.Write(bBuffer, 0, iBytesRead)
                End If

            Loop While iBytesRead > 0

            fstream.Close()
            sRemoteStream.Close()
            myReponse.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Warning!!")
        Finally

        End Try

    End Sub
End Class
