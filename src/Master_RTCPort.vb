' Maintains the port master table through a grid: rows are loaded from the database, edited or
' deleted in place, or replaced by a fixed-width text file read from disk or downloaded when no
' file is named. Set_DataGrid fills a shared dataset through a shared adapter, and Save pushes
' that dataset's pending changes back through the same adapter with a command builder. The import
' handler swaps in a fresh dataset holding one table of added rows and raises a flag. Save reads
' the flag to choose between a transactional delete-and-insert and an ordinary update, then
' reloads the grid, which clears the flag.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net
Public Class Master_RTCPort
    Dim Conn As New Cls_connection(modGParam.StrConn)
    ''' <summary>
    ''' Dataset bound to the grid; after loading it holds table tblPort, after an import it is
    ''' replaced by one holding only table RTC, and Save looks up whichever table the flag says is
    ''' present.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    ''' <summary>
    ''' Adapter built by Set_DataGrid for the select on port; Save attaches a command builder to it,
    ''' so its insert, update and delete commands come from that select.
    ''' </summary>
    Dim sSQLda As New SqlDataAdapter
    Dim changes As DataSet
    Dim dt As New DataTable
    Dim dr As DataRow
    ''' <summary>
    ''' True only between a completed import and the next reload; Save uses it to pick the
    ''' replace-all path.
    ''' </summary>
    Dim flagImport As Boolean = False
    ''' <summary>
    ''' Search cursor kept across clicks, so each search resumes after the previous match; the Code
    ''' and Name searches share it.
    ''' </summary>
    Dim intcount As Integer = 0

    Private Sub Set_DataGrid()
        Try
            SqlConn = Conn.OpenConnection("")
            strsql = " Select * from port "
            sSQLda = Conn.SelectDataAdapter(strsql, "tblPort", SqlConn)
            ' Fill appends to any rows already in tblPort, so callers clear sSQLrec before
            ' reloading.
            sSQLda.Fill(sSQLrec, "tblPort")

            'Set Data to Datagrid
            With DG_RTCPort
                .DataSource = sSQLrec.Tables("tblPort")
            End With

            Conn.CloseConnection(SqlConn)
            With DG_RTCPort
                'Set Grid width
                .Columns(0).Width = 80 'รหัส
                .Columns(1).Width = 80
                .Columns(2).Width = 200 'พอร์ท

            End With
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)

        End Try
        ' Cleared on every path, including a failed load, so the next Save uses the plain update
        ' path.
        flagImport = False
    End Sub

    Private Sub btn_browe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_browe.Click
        OPFile.InitialDirectory = System.Environment.CurrentDirectory
        OPFile.Title = "Open Text File"
        OPFile.Filter = "Text files (*.txt)|*.txt"
        OPFile.FilterIndex = 1
        OPFile.RestoreDirectory = True

        ' The file name is only taken when the dialog is confirmed; cancelling leaves the previous
        ' text.
        If OPFile.ShowDialog() = DialogResult.OK Then
            txt_filename.Text = OPFile.FileName
        End If

    End Sub

    Private Sub Master_RTCPort_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Set_DataGrid()
    End Sub

    Private Sub btn_Import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Import.Click
        Dim strFileName As String = txt_filename.Text
        Dim iFileNo As Short
        Dim sTextLine As String
        Dim sPortCode, sCountryCode, sPortName As String 'รหัส

        Dim strLocalFile As String
        Dim strUrl As String
        Dim nLine As Integer = 0
        ' Empties the bound table's rows at once, so the grid shows nothing until the import
        ' finishes, and stays empty if the file then turns out to be missing.
        sSQLrec.Clear()


        ' New table named RTC with the three string columns the port insert is matched against by
        ' name; Save looks it up by this name.
        dt = New DataTable("RTC")

        Dim colPortCode As New DataColumn("port_code")
        colPortCode.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(colPortCode)

        Dim col3 As New DataColumn("country_code")
        col3.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(col3)

        Dim colPortName As New DataColumn("port_name")
        colPortName.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(colPortName)
        ' The loop finds no grid rows to copy, because sSQLrec.Clear() above has emptied the grid's
        ' table: the import holds the file rows alone, and Save replaces the port table with them,
        ' as the other masters' imports do.
        For intRows = DG_RTCPort.Rows.Count - 2 To 1 Step -1
            dr = dt.NewRow
            dr("port_code") = DG_RTCPort.Item(0, intRows).Value
            dr("country_code") = DG_RTCPort.Item(1, intRows).Value
            dr("port_name") = DG_RTCPort.Item(2, intRows).Value
            dt.Rows.Add(dr)
        Next
        PopupWait.Show()
        ' With no file named, the reference file is downloaded into the download folder beside the
        ' program, and its path is put into the text box and used.
        If Trim(txt_filename.Text) = "" Then
            strUrl = "http://tiffalive.tiffaedi.com/cusref/REFIPC.TXT"
            strLocalFile = My.Application.Info.DirectoryPath & "\download\REFIPC.txt"
            Call Download_File(strUrl, strLocalFile)
            txt_filename.Text = strLocalFile
            strFileName = txt_filename.Text
        End If

        ' Download_File only reports failures, so this check decides whether anything is imported;
        ' a copy left from an earlier download still passes it.
        If System.IO.File.Exists(strFileName) Then

            ' FreeFile supplies an unused file number for the FileOpen, LineInput and EOF calls.
            iFileNo = FreeFile()
            FileOpen(iFileNo, strFileName, OpenMode.Input, OpenAccess.Read)
            Dim VBLine = 0
            Do While Not EOF(iFileNo)
                dr = dt.NewRow
                sTextLine = LineInput(iFileNo)
                'Port Code
                sPortCode = Trim(Mid(sTextLine, 1, 5))
                ' Fixed-width layout: code in characters 1–5, name in 6–55, country in 131–132.
                ' Mid returns an empty string when the start is past the line's end, so a
                ' 60-character line gives an empty country code, not an error.
                sCountryCode = Trim(Mid(sTextLine, 131, 2))
                sPortName = Trim(Mid(sTextLine, 6, 50))

                dr.Item("port_code") = sPortCode
                dr.Item("country_code") = sCountryCode
                dr.Item("port_name") = sPortName
                ' Lines whose trimmed code equals this value are read but neither added nor
                ' counted.
                If sPortCode = "ESCCu" Then
                Else
                    dt.Rows.Add(dr)
                    VBLine = VBLine + 1
                End If
            Loop

            PopupWait.Close()


            ' A fresh dataset holding only the imported table means Save's GetChanges sees just
            ' the file rows, all in Added state.
            sSQLrec = New DataSet()

            Dim rcdcount As Integer = dt.Rows.Count
            Dim arrFiles(0) As Integer
            arrFiles(0) = iFileNo

            ' FileClose takes an array of file numbers.
            FileClose(arrFiles)

            sSQLrec.Tables.Add(dt)
            DG_RTCPort.DataSource = sSQLrec.Tables("RTC")
            flagImport = True
            ' The count covers the file rows added, not the skipped lines.
            MsgBox("Import Record : " + VBLine.ToString)

        Else
            PopupWait.Close()
        End If
    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()

    End Sub

    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        ' The new-entry row and an empty grid have no bound DataRowView to delete.
        If DG_RTCPort.CurrentRow Is Nothing OrElse DG_RTCPort.CurrentRow.IsNewRow Then Exit Sub
        ' Only marks the row deleted in the dataset; the delete reaches the database when Save
        ' runs the adapter.
        CType(DG_RTCPort.CurrentRow.DataBoundItem, DataRowView).Delete()


    End Sub

    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        Dim sdel_file As String = "delete from port"

        ' The builder derives insert, update and delete commands from the adapter's select on
        ' port, matching columns by name.
        Dim cb As New SqlCommandBuilder(sSQLda)
        ' With nothing pending there is no database work, but the grid is still reloaded and the
        ' file name cleared below.
        changes = sSQLrec.GetChanges

        If Not changes Is Nothing Then

            If flagImport Then
                PopupWait.Show()
                Dim tr As SqlTransaction = Nothing
                Try
                    SqlConn = Conn.OpenConnection("")
                    tr = SqlConn.BeginTransaction()

                    ' Every port row is deleted before the imported rows are inserted, so the
                    ' table ends up holding only the imported set; a refused insert undoes both.
                    Dim cmdDelete As New SqlCommand(sdel_file, SqlConn, tr)
                    cmdDelete.ExecuteNonQuery()
                    ' The builder's commands run on the select command's connection and
                    ' transaction, so setting these puts the inserts in the same transaction as
                    ' the delete.
                    sSQLda.SelectCommand.Connection = SqlConn
                    sSQLda.SelectCommand.Transaction = tr
                    sSQLda.Update(changes.Tables("RTC"))
                    tr.Commit()
                    Conn.CloseConnection(SqlConn)
                    MsgBox("Update Success")

                Catch ex As SqlClient.SqlException
                    ' After rollback the port table keeps its old rows; leaving without a reload
                    ' keeps the imported rows and the flag, so Save can be pressed again.
                    If tr IsNot Nothing Then tr.Rollback()
                    Dim sMsgError As String = ""

                    ' The server message is matched by substring to choose a localized message:
                    ' duplicate key, missing required value or value too long; anything else gets
                    ' a generic message.
                    If InStr(UCase(ex.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                        sMsgError = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"

                    ElseIf InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                        sMsgError = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(ex.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                        sMsgError = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                    Else
                        sMsgError = "Other Error is Not Save"
                    End If
                    MessageBox.Show(sMsgError, "ZenneLin")
                    Conn.CloseConnection(SqlConn)
                    PopupWait.Close()
                    Exit Sub
                End Try
                PopupWait.Close()
            Else
                PopupWait.Show()
                Try
                    ' Sends each added, changed and deleted row of tblPort as its own command with
                    ' no transaction, so rows sent before a failure stay saved.
                    sSQLda.Update(sSQLrec.Tables("tblPort"))
                    MsgBox("Update Success")

                Catch ex As SqlClient.SqlException
                    Dim sMsgError As String = ""

                    ' Same substring matching as the import path, without the length check.
                    If InStr(UCase(ex.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                        sMsgError = "Data Duplicate is Not Save"

                    ElseIf InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                        sMsgError = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"

                    Else
                        sMsgError = "Other Error is Not Save"
                    End If
                    MessageBox.Show(sMsgError, "ZenneLin")
                    Conn.CloseConnection(SqlConn)
                    PopupWait.Close()
                    Exit Sub
                Catch dbex As DBConcurrencyException
                    MessageBox.Show("Data was changed by another user. The grid is reloaded.", "ZenneLin")
                    Conn.CloseConnection(SqlConn)

                End Try
                PopupWait.Close()
            End If

        End If
        ' Reloading drops unsaved dataset state and, through Set_DataGrid, resets the import flag.
        sSQLrec.Clear()
        Set_DataGrid()
        txt_filename.Text = ""
    End Sub

    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        ' Last grid row, which is the new-entry row when the grid allows adding; focusing its
        ' first cell starts a new record.
        Dim lastRow As Integer = DG_RTCPort.Rows.Count - 1
        DG_RTCPort.CurrentCell = DG_RTCPort.Rows(lastRow).Cells(0)

    End Sub

    Private Sub btSearchGB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearchGB.Click
        If cbSearch.Text = "Code" Then
            ' For Each only sets how many steps are taken, one per row; the row checked is
            ' intcount. Running past the end throws, and the catch wraps the cursor to 0. Example
            ' with 3 rows and a match in row 1: a click checks rows 0 and 1 and leaves the cursor
            ' at 2; the next click checks row 2, wraps at 3, checks row 0 and stops, so the
            ' following click finds row 1 again.
            For Each r As DataGridViewRow In DG_RTCPort.Rows
                Try
                    If Not IsDBNull(DG_RTCPort.Rows(intcount).Cells(0).Value) Then
                        ' InStr returns 1 when the searched-for text is empty, so an empty box
                        ' matches every non-null cell.
                        If InStr(UCase(DG_RTCPort.Rows(intcount).Cells(0).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            DG_RTCPort.CurrentCell = DG_RTCPort.Item(0, intcount)
                            intcount = intcount + 1
                            Exit For
                        End If
                    End If
                    intcount = intcount + 1
                Catch ex As Exception
                    intcount = 0
                End Try

            Next
        ElseIf cbSearch.Text = "Name" Then
            ' Same cursor walk, over the name column.
            For Each r As DataGridViewRow In DG_RTCPort.Rows
                Try
                    If Not IsDBNull(DG_RTCPort.Rows(intcount).Cells(2).Value) Then
                        If InStr(UCase(DG_RTCPort.Rows(intcount).Cells(2).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then
                            DG_RTCPort.CurrentCell = DG_RTCPort.Item(2, intcount)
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

    Private Sub Download_File(ByVal str_url As String, ByVal filename As String)
        Dim outStream As Stream

        Dim downloadUri As New Uri(str_url)
        ' The caller's target path lies in this folder, so it is created first.
        Dim strDownloadDirectory As String = My.Application.Info.DirectoryPath & "\download\"

        Try

            If Not Directory.Exists(strDownloadDirectory) Then
                MkDir(strDownloadDirectory)
            End If


            Dim request As HttpWebRequest

            request = CType(HttpWebRequest.Create(downloadUri), HttpWebRequest)

            Dim response As HttpWebResponse
            response = CType(request.GetResponse(), HttpWebResponse)

            Dim reader As Stream
            reader = response.GetResponseStream()


            ' Copies the response in chunks of up to 4096 bytes until Read returns 0; the declared
            ' array has one spare element that is never used.
            Dim buffer(4096) As Byte, bytesRead As Integer


            ' FileMode.Create overwrites any earlier copy.
            outStream = New FileStream(filename, FileMode.Create)


            Do

                bytesRead = reader.Read(buffer, 0, 4096)
                If bytesRead > 0 Then outStream.Write(buffer, 0, bytesRead)

            Loop While bytesRead > 0

            ' Dispose of the streams
            outStream.Close()
            reader.Close()
            response.Close()

        Catch ex As Exception
            ' Errors are shown and swallowed; the caller goes on and relies on its file-exists
            ' check.
            MessageBox.Show(ex.Message, "Warning!!")


        Finally

        End Try
    End Sub


    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click
        ' Only shows the search panel; the search itself runs from btSearchGB.
        gbSearch.Visible = True
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Hides the panel and clears the search text; the cursor intcount keeps its position.
        txSearch.Text = ""
        gbSearch.Visible = False
    End Sub
End Class
