''' <summary>
''' Shows the CURRENCY table in a grid where rows can be edited, deleted and added, and can replace
''' the whole table with the lines of a fixed-width text file. Set_DataGrid fills the shared dataset
''' sSQLrec through the adapter sSQLda and binds the grid to it. Import parses the file into a
''' separate "Customer" table in the same dataset, binds the grid to that table and sets flagImport.
''' Save uses flagImport to choose its path: after an import it deletes every CURRENCY row and
''' inserts the imported rows in one transaction; otherwise it sends the grid's edits through the
''' adapter. When no file name is given, Import first downloads the file into a download folder
''' under the application path.
''' </summary>
Public Class Master_CurrencyCode
    ''' <summary>
    ''' Each handler opens and closes its own connection through Conn and keeps it in the shared
    ''' SqlConn.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' Holds the loaded "tblCurrency" table and, after an import, the "Customer" table; Save takes
    ''' its pending changes from here.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    Dim sSQLda As New SqlClient.SqlDataAdapter
    Dim changes As DataSet
    Dim dt As New DataTable
    Dim dr As DataRow

    ''' <summary>
    ''' True only from a successful import until the next reload of the grid.
    ''' </summary>
    Dim flagImport As Boolean = False

    ''' <summary>
    ''' Loads every currency, ordered by code, and binds the grid to the result. Fill appends to a
    ''' table that already exists, so the dataset must be empty first; Save clears it before calling
    ''' this.
    ''' </summary>
    Private Sub Set_DataGrid()
        Try
            SqlConn = Conn.OpenConnection("")
            strsql = " Select * from CURRENCY order by CURRENCY_CODE "
            sSQLda = Conn.SelectDataAdapter(strsql, "tblCurrency", SqlConn)


            sSQLda.Fill(sSQLrec, "tblCurrency")
            With DG_Currency
                .DataSource = sSQLrec.Tables("tblCurrency")
                Conn.CloseConnection(SqlConn)
                With DG_Currency
                    ' Columns are addressed by position, so this layout depends on the column
                    ' order that SELECT * returns; only columns 1 and 2 stay visible.
                    .Columns(0).Visible = False
                    .Columns(1).Width = 150
                    .Columns(2).Width = 250
                    .Columns(3).Visible = False
                    .Columns(4).Visible = False
                    .Columns(5).Visible = False
                    .Columns(6).Visible = False
                End With
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
        ' Reset even when the load fails, so the next Save takes the edit path.
        flagImport = False
    End Sub

    Private Sub btn_browe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_browe.Click
        OPFile.InitialDirectory = Environment.CurrentDirectory
        OPFile.Title = "Open Text File"
        OPFile.Filter = "Text files (*.txt)|*.txt"
        OPFile.FilterIndex = 1
        OPFile.RestoreDirectory = True

        If OPFile.ShowDialog() = DialogResult.OK Then
            txt_filename.Text = OPFile.FileName
        End If
    End Sub


    Private Sub Master_country_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Set_DataGrid()
    End Sub

    ''' <summary>
    ''' Builds a fresh table of seven string columns, adds one row per line of the file, and binds
    ''' the grid to that table in place of the loaded one.
    ''' </summary>
    Private Sub btn_Import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Import.Click
        Dim Fnum As Short
        Dim T As String
        Dim strCountryCode As String
        Dim strCurrencyCode As String
        Dim strCurrencyDesc As String
        Dim strLastuser As String
        Dim strLastupdate As String
        Dim record As String
        Dim dcLoop As Integer
        Dim filename As String = txt_filename.Text
        Dim strLine As String = ""
        ' The column names match CURRENCY's columns because the adapter pairs its generated insert
        ' parameters with table columns by name.
        dt = New DataTable("Customer")
        Dim cole As New DataColumn("COUNTRY_CODE")
        Dim col As New DataColumn("CURRENCY_CODE")
        Dim col1 As New DataColumn("CURRENCY_DESC")
        Dim col2 As New DataColumn("LAST_USER")
        Dim col3 As New DataColumn("LAST_UPDATED")
        Dim col4 As New DataColumn("INTEGER_DESC")
        Dim col5 As New DataColumn("DECIMAL_DESC")
        Dim i As Integer

        Dim iItem As Integer = 0
        Dim strTemp As String = ""
        Dim strChar As String = ""
        cole.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(cole)

        col.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(col)

        col1.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(col1)

        col2.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(col2)

        col3.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(col3)

        col4.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(col4)

        col5.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(col5)

        PopupWait.Show()


        ' With an empty box, the file is downloaded to download\Currency.txt under the application
        ' folder, and that path is put in the box.
        If Trim(txt_filename.Text) = "" Then
            Dim destinationURL As String = "http://data.example/cusref/RFICU.TXT"
            Dim origF As String = My.Application.Info.DirectoryPath & "\download\Currency.txt"
            Download_File(destinationURL, origF)
            txt_filename.Text = origF
        End If

        ' If the download failed or the path does not exist, only the wait popup closes and the
        ' grid is left as it was.
        If System.IO.File.Exists(txt_filename.Text) = False Then
            PopupWait.Close()
        Else
            Fnum = FreeFile()
            FileOpen(Fnum, txt_filename.Text, OpenMode.Input, OpenAccess.Read)
            While Not EOF(Fnum)
                dr = dt.NewRow()
                strLine = LineInput(Fnum)
                ' Characters 1-3 are the code and characters 4-38 the description, both trimmed.
                ' For example, "USDUS Dollar" gives "USD" and "US Dollar". A blank line gives
                ' empty strings, because Mid returns "" when the start is past the end of the
                ' line.
                strCurrencyCode = Trim(Mid(strLine, 1, 3))
                strCurrencyDesc = Trim(Mid(strLine, 4, 35))
                ' Every row gets today's date as yyyy-MM-dd and the current user; the country and
                ' the two text descriptions are left empty.
                strLastupdate = Today.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture)


                dr("COUNTRY_CODE") = ""
                dr("CURRENCY_CODE") = strCurrencyCode
                dr("CURRENCY_DESC") = strCurrencyDesc
                dr("LAST_USER") = sUser
                dr("LAST_UPDATED") = strLastupdate
                dr("INTEGER_DESC") = ""
                dr("DECIMAL_DESC") = ""

                dt.Rows.Add(dr)
            End While
            PopupWait.Close()
            FileClose(Fnum)

            ' Removing the table from an earlier import lets Import run again, since adding a
            ' second table named "Customer" would fail.
            If sSQLrec.Tables.Contains("Customer") Then sSQLrec.Tables.Remove("Customer")
            sSQLrec.Tables.Add(dt)
            DG_Currency.DataSource = sSQLrec.Tables("Customer")
            flagImport = True
        End If
    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Marks the bound row Deleted instead of removing it, so Save sends a DELETE for it; the
    ''' new-row line has no data row behind it and is skipped.
    ''' </summary>
    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        If DG_Currency.CurrentRow Is Nothing OrElse DG_Currency.CurrentRow.IsNewRow Then Exit Sub
        CType(DG_Currency.CurrentRow.DataBoundItem, DataRowView).Delete()
    End Sub

    ''' <summary>
    ''' When GetChanges returns Nothing, no command is sent, but the dataset is still cleared and
    ''' reloaded below.
    ''' </summary>
    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        Dim strDelete As String = "delete from CURRENCY"
        ' Builds the insert, update and delete commands from sSQLda's select statement when Update
        ' runs.
        Dim sqlB As New SqlClient.SqlCommandBuilder(sSQLda)
        changes = sSQLrec.GetChanges
        If Not changes Is Nothing Then
            ' Import path: every row of the imported table is in the Added state, so after the
            ' delete the adapter inserts the whole list.
            If flagImport = True Then
                Dim tr As SqlClient.SqlTransaction = Nothing
                Try

                    SqlConn = Conn.OpenConnection("")
                    tr = SqlConn.BeginTransaction()
                    ' Runs inside tr, so the delete and the inserts either commit together or roll
                    ' back together.
                    Dim cmdDelete As New SqlClient.SqlCommand(strDelete, SqlConn, tr)
                    cmdDelete.ExecuteNonQuery()
                    ' Updating the copy leaves every row Added after a refused save, so the next Save
                    ' deletes the table again and sends the whole list; the delete is undone with it.
                    sSQLda.SelectCommand.Connection = SqlConn
                    ' Setting the connection and transaction on the select command carries them
                    ' over to the builder's generated commands.
                    sSQLda.SelectCommand.Transaction = tr
                    sSQLda.Update(changes.Tables("Customer"))
                    tr.Commit()
                    Conn.CloseConnection(SqlConn)
                    MsgBox("Update Success")
                Catch ex As SqlClient.SqlException
                    If tr IsNot Nothing Then tr.Rollback()
                    Dim strErr_Msg As String = ""

                    If InStr(UCase(ex.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                        strErr_Msg = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                        strErr_Msg = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(ex.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                        strErr_Msg = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                    Else
                        strErr_Msg = "Other Error is Not Save"
                    End If
                    MessageBox.Show(strErr_Msg, "ZenneLin")
                    Conn.CloseConnection(SqlConn)
                    Exit Sub
                End Try
            Else
                ' Sends each Added, Modified and Deleted row of the loaded table as an INSERT,
                ' UPDATE or DELETE.
                Try
                    sSQLda.Update(sSQLrec.Tables("tblCurrency"))
                    MsgBox("Update Success")
                Catch ex As SqlClient.SqlException

                    Dim strErr_Msg As String = ""

                    If InStr(UCase(ex.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                        strErr_Msg = "Data Duplicate is Not Save"
                    ElseIf InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                        strErr_Msg = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                    Else
                        strErr_Msg = "Other Error is Not Save"
                    End If
                    MessageBox.Show(strErr_Msg, "ZenneLin")
                    Conn.CloseConnection(SqlConn)
                    Exit Sub
                Catch ex As DBConcurrencyException
                    MessageBox.Show(ex.Message, "ZenneLin")
                    Conn.CloseConnection(SqlConn)
                End Try
            End If
        End If
        ' Empties every table, including an imported one, so the Fill in Set_DataGrid starts from
        ' no rows.
        sSQLrec.Clear()
        Call Set_DataGrid()
        txt_filename.Text = ""
    End Sub



    ''' <summary>
    ''' Copies the HTTP response to the given file in blocks, first creating the download folder if
    ''' it is missing. Any failure is shown as a message box, and the caller then finds no file.
    ''' </summary>
    Private Sub Download_File(ByVal str_url As String, ByVal filename As String)

        Dim origF As String
        Dim sFile As String
        Dim uri1 As New System.Uri(str_url)

        Dim request As System.Net.HttpWebRequest
        Dim response As System.Net.HttpWebResponse = Nothing
        Dim rStream As System.IO.Stream = Nothing
        origF = My.Application.Info.DirectoryPath & "\download\"


        Try
            Dim iRead As Integer
            Dim buffer(4096) As Byte
            If Not System.IO.Directory.Exists(origF) Then MkDir(origF)
            request = DirectCast(System.Net.WebRequest.Create(uri1), System.Net.HttpWebRequest)
            response = DirectCast(request.GetResponse, System.Net.HttpWebResponse)
            rStream = response.GetResponseStream
            ' FileMode.Create overwrites a file left by an earlier download.
            Dim fStream As New System.IO.FileStream(filename, System.IO.FileMode.Create)
            Do
                ' Read returns 0 only at the end of the stream, which ends the loop; a short read
                ' is written as it is.
                iRead = rStream.Read(buffer, 0, 4096)
                If iRead > 0 Then
                    fStream.Write(buffer, 0, iRead)
                End If
            Loop While iRead > 0
            fStream.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Warning!!")

        Finally

            If rStream IsNot Nothing Then rStream.Close()
            If response IsNot Nothing Then response.Close()
        End Try
    End Sub

    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        ' Rows.Count includes the new-row line, so Count - 1 is the index of that line.
        Dim iRow As Integer = DG_Currency.Rows.Count - 1
        ' Moves to the last grid row, the new-row line, so typing there starts a new record. Its
        ' cell 1 is taken, because column 0 is hidden and a hidden cell cannot be current.
        DG_Currency.CurrentCell = DG_Currency.Rows(iRow).Cells(1)
    End Sub

End Class
