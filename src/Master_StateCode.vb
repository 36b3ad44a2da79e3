Imports System.Data.SqlClient
Imports System.IO
Imports System.Net
Imports Shell32

''' <summary>
''' Shows the REFTRS table in the DG_ISOType grid, lets the user edit it there, and can replace the
''' whole table from a fixed-width text file, either one the user picks or a ZIP fetched over HTTP
''' and unpacked beside it. Set_DataGrid fills the shared data set sSQLrec through the adapter
''' sSQLda, and btn_Csave_Click later reuses that adapter with a command builder to write grid edits
''' back. btn_Import_Click deletes every row and inserts one row per non-empty line inside a single
''' transaction, then clears sSQLrec and refills the grid. flagImport is true only from the end of
''' an import until the next refill, and while it is true a save reports success without calling the
''' adapter.
''' </summary>
Public Class Master_StateCode
    ''' <summary>
    ''' Each method opens SqlConn through this helper and closes it again before returning.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' Holds the REFTRS rows bound to the grid; its pending row changes are what the save sends.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    ''' <summary>
    ''' Replaced on every Set_DataGrid call, so the save always builds its commands from the most
    ''' recent select.
    ''' </summary>
    Dim sSQLda As New SqlDataAdapter

    Dim changes As DataSet
    Dim dt As New DataTable
    Dim dr As DataRow
    Dim flagImport As Boolean = False

    ''' <summary>
    ''' Releases in a loop until the runtime's reference count reaches zero; any error is swallowed,
    ''' and the caller's variable is set to Nothing in every case because it is passed ByRef.
    ''' </summary>
    Private Sub ReleaseComObject(ByRef Reference As Object)
        Try
            While System.Runtime.InteropServices.Marshal.ReleaseComObject(Reference) > 0
            End While
        Catch
        Finally
            Reference = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Kills every process named Excel and returns how many were killed; a process that cannot be
    ''' killed is reported in a message box and not counted.
    ''' </summary>
    Private Function closeExcel() As Int16
        Dim i As Int16 = 0
        For Each p As Process In Process.GetProcessesByName("Excel")
            Try
                p.Kill()
                i += 1
            Catch winException As Exception
                ' process was terminating or can't be terminated - deal with it
                MsgBox("exception : " & winException.ToString)
            End Try
        Next
        Return i
    End Function
    Public Sub UnZip(ByVal path As String, ByVal distinationPath As String)
        ' Uses the Windows shell's folder view of the ZIP to copy its items out, so no separate
        ' zip library is needed.
        Dim shell As Shell32.Shell = New Shell32.ShellClass()
        'Create folder if not exists
        If Not Directory.Exists(distinationPath) Then
            Directory.CreateDirectory(distinationPath)
        End If
        Dim destinationFolder As Shell32.Folder = shell.NameSpace(distinationPath)
        Dim zipFolder As Folder = shell.NameSpace(path)
        ' Option 4 asks the shell not to show a progress dialog.
        destinationFolder.CopyHere(zipFolder.Items(), 4)
        ' The archive is deleted after its items are handed to the copy, so a later import of the
        ' same file must download it again.
        Kill(path)
    End Sub


    ''' <summary>
    ''' Streams the HTTP response body into filename in 4096-byte reads; callers pass a path inside
    ''' the download folder created here.
    ''' </summary>
    Private Sub Download_File(ByVal str_url As String, ByVal filename As String)
        Dim tmpURI As New Uri(str_url)
        Dim tmpDirPath As String = My.Application.Info.DirectoryPath + "\download\"

        Try
            If Not Directory.Exists(tmpDirPath) Then
                MkDir(tmpDirPath)
            End If
            ' create an request..
            Dim tmpRequest As HttpWebRequest = DirectCast(WebRequest.Create(tmpURI), HttpWebRequest)
            ' create response..

            Dim tmpResponse As HttpWebResponse = DirectCast(tmpRequest.GetResponse, HttpWebResponse)


            'Create a stream for the file
            Dim tmpStream As System.IO.Stream = tmpResponse.GetResponseStream
            'A buffer (4 KB)
            Dim Buffer(1024 * 4) As Byte
            Dim Bytes As Integer

            'Create a file stream
            Dim MyFile As New System.IO.FileStream(filename, IO.FileMode.Create)
            'Do the transfer
            Do
                ' Read returns 0 only at end of stream, which ends the loop; shorter reads are
                ' written with their actual length.
                Bytes = tmpStream.Read(Buffer, 0, 4096)
                If Bytes > 0 Then
                    MyFile.Write(Buffer, 0, Bytes)
                End If
            Loop While Bytes > 0

            'Close the file
            MyFile.Close()
            'Close the stream
            tmpStream.Close()
            tmpResponse.Close()

        Catch wex As Exception
            ' The error is only shown, so the caller learns of a failed download only because the
            ' file does not exist.
            MessageBox.Show(wex.Message, "Warning!!")
        Finally

        End Try
    End Sub
    Private Sub Set_DataGrid()
        Try

            ' Cleared on every refill so that a later save goes through the adapter again.
            flagImport = False
            SqlConn = Conn.OpenConnection("")
            strsql = " Select * from REFTRS "
            sSQLda = Conn.SelectDataAdapter(strsql, "REFTRS", SqlConn)
            ' Fill appends to sSQLrec, so callers that refill (import and save) clear it first.
            sSQLda.Fill(sSQLrec, "REFTRS")
            With DG_ISOType
                .DataSource = sSQLrec.Tables("REFTRS")
            End With

            Conn.CloseConnection(SqlConn)

            ' Sets widths for the first ten columns; if the query returns fewer, the exception is
            ' caught below and the remaining columns keep default widths.
            With DG_ISOType
                .Columns(0).Width = 150
                .Columns(1).Width = 100
                .Columns(2).Width = 200
                .Columns(3).Width = 200
                .Columns(4).Width = 100
                .Columns(5).Width = 100
                .Columns(6).Width = 100
                .Columns(7).Width = 100
                .Columns(8).Width = 100
                .Columns(9).Width = 100

            End With


        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub
    ''' <summary>
    ''' Only fills the text box; the import reads the path from it later.
    ''' </summary>
    Private Sub btn_browe_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_browe.Click
        OPFile.InitialDirectory = Environment.CurrentDirectory
        OPFile.Title = "Open Text File"
        OPFile.Filter = "Text files (*.txt)|*.txt"
        OPFile.FilterIndex = 1
        OPFile.RestoreDirectory = True
        If OPFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txt_filename.Text = OPFile.FileName
        End If
    End Sub

    Private Sub Master_country_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Set_DataGrid()
    End Sub

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal, e.g. O'Neil becomes
    ''' O''Neil.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    Private Sub btn_Import_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Import.Click
        Dim countFile As Integer = 0, strFilename As String = txt_filename.Text, delimited() As String, shortFilename As String = ""
        Dim extFilen As String = "", filePath As String = My.Application.Info.DirectoryPath + "\download\REFTRS.txt"
        Dim isNo As String, Row1 As Integer = 0, rowNo As Integer = 0, m As Integer = 0
        Dim StrCondit As String = "", SQLStr As String = ""
        Dim Line, folderPath As String
        Dim i As Integer = 0

        PopupWait.Show()
        ' A blank path means "fetch the published file": the ZIP is downloaded and then handled
        ' like a user-chosen ZIP.
        If Trim(txt_filename.Text) = "" Then
            Download_File("http://refdata.example/cusref/REFTRS.ZIP", My.Application.Info.DirectoryPath + "\download\REFTRS.ZIP")
            txt_filename.Text = My.Application.Info.DirectoryPath + "\download\REFTRS.ZIP"
            strFilename = txt_filename.Text
        End If
        If File.Exists(strFilename) Then
            ' For C:\data\REFTRS.ZIP this gives shortFilename REFTRS.ZIP; LastIndexOf returns 6,
            ' so Mid starts at 8 and extFilen is ZIP; folderPath is C:\data\.
            delimited = Split(Replace(strFilename, "/", "\"), "\")
            shortFilename = delimited(delimited.Length - 1)
            extFilen = Mid(shortFilename, shortFilename.LastIndexOf(".") + 2)
            folderPath = Replace(strFilename, shortFilename, "")
            If UCase(Trim(extFilen)) = "ZIP" Then
                Dim st As String = ""
                st = Replace(UCase(strFilename), ".ZIP", "")
                If Trim(UCase(shortFilename.Substring(shortFilename.Length - 3))) = "ZIP" Then
                    UnZip(strFilename, folderPath)
                End If
                ' The archive must hold a text file with the same base name, e.g.
                ' C:\data\REFTRS.ZIP leads to reading C:\data\REFTRS.txt.
                filePath = Replace(strFilename, "ZIP", "txt", Compare:=CompareMethod.Text)
            Else
                filePath = strFilename
            End If


            dt = New DataTable("Customer")

            Dim column1 As New DataColumn("TAR_CL")
            column1.DataType = Type.GetType("System.String")
            dt.Columns.Add(column1)

            Dim column2 As New DataColumn("TAR_ST")
            column2.DataType = Type.GetType("System.String")
            dt.Columns.Add(column2)

            Dim column3 As New DataColumn("THAIDESCR")
            column3.DataType = Type.GetType("System.String")
            dt.Columns.Add(column3)

            Dim column4 As New DataColumn("ENGDESCR")
            column4.DataType = Type.GetType("System.String")
            dt.Columns.Add(column4)

            Dim column9 As New DataColumn("G_UNIT")
            column9.DataType = Type.GetType("System.String")
            dt.Columns.Add(column9)

            Dim column6 As New DataColumn("ANN_NO")
            column6.DataType = Type.GetType("System.String")
            dt.Columns.Add(column6)

            Dim column5 As New DataColumn("ANN_DATE")
            column5.DataType = Type.GetType("System.String")
            dt.Columns.Add(column5)

            Dim column7 As New DataColumn("STR_DATE")
            column7.DataType = Type.GetType("System.String")
            dt.Columns.Add(column7)

            Dim column8 As New DataColumn("FIN_DATE")
            column8.DataType = Type.GetType("System.String")
            dt.Columns.Add(column8)

            Dim column10 As New DataColumn("CRE_AME")
            column10.DataType = Type.GetType("System.String")
            dt.Columns.Add(column10)

            ' Code page 874 is the Windows Thai encoding, which the Thai description field needs.
            Dim file As New System.IO.StreamReader(filePath, System.Text.Encoding.GetEncoding(874))
            Dim AA As Integer = 0

            Dim SQLSTR_Delete As String = ""
            SQLSTR_Delete = "Delete from REFTRS"
            SqlConn = Conn.OpenConnection("")
            ' The delete and the inserts are one transaction: a line the database refuses, or whose
            ' date is not a number, undoes them all; the import is refused with a message and
            ' REFTRS keeps its rows.
            Dim tr As SqlTransaction = SqlConn.BeginTransaction()
            ' The same command is reused for every insert by changing CommandText, so all
            ' statements run inside tr.
            Dim cmd As New SqlCommand(SQLSTR_Delete, SqlConn, tr)
            Try
                cmd.ExecuteNonQuery()
                PopupWait.Show()
                While file.EndOfStream <> True
                    Line = file.ReadLine()
                    ' Blank lines are skipped; every other line is cut by fixed character
                    ' positions.
                    If Line <> "" Then
                        Dim TAR_CL As String = "", TAR_ST As String = "", THAIDESCR As String = ""
                        Dim ENGDESCR As String = "", MY_UNIT As String = "", ANN_NO As String = ""
                        Dim CRE_AME As String = "", ANN_DATE As String, STR_DATE As String = "", FIN_DATE As String = ""
                        Dim CRE_AMET As String = "", STR_DATET As String = "", FIN_DATET As String = ""

                        ' Layout, 1-based: class 1-12, subcode 13-15, Thai text 16-271, English
                        ' text 272-527, unit 528-530, announcement number 531-540, then three
                        ' yyyymmdd dates at 541, 549 and 557; Mid returns a shorter or empty
                        ' string on short lines instead of failing.
                        TAR_CL = Mid(Line, 1, 12)
                        TAR_ST = Mid(Line, 13, 3)
                        THAIDESCR = Trim(Mid(Line, 16, 256))
                        ENGDESCR = Mid(Line, 272, 256)
                        MY_UNIT = Trim(Mid(Line, 528, 3))
                        ANN_NO = Mid(Line, 531, 10)
                        ANN_DATE = Trim(Mid(Line, 541, 8))
                        STR_DATE = Trim(Mid(Line, 549, 8))
                        FIN_DATE = Mid(Line, 557, 8)
                        CRE_AME = ""

                        ' 99999999 marks an open-ended date and becomes 9999-12-31; otherwise
                        ' 20240115 becomes 2024-01-15 00:00:00.
                        If STR_DATE = "99999999" Then
                            STR_DATET = "9999-12-31 00:00:00"
                        Else

                            STR_DATET = CInt(Mid(STR_DATE, 1, 4)) & "-" & Mid(STR_DATE, 5, 2) & "-" & Mid(STR_DATE, 7, 2) & " " & "00:00:00"

                        End If

                        ' FIN_DATE is not trimmed, so it must be exactly eight digits; a blank
                        ' field makes CInt throw, and the whole import is rolled back.
                        If FIN_DATE = "99999999" Then
                            FIN_DATET = "9999-12-31 00:00:00"
                        Else

                            FIN_DATET = CInt(Mid(FIN_DATE, 1, 4)) & "-" & Mid(FIN_DATE, 5, 2) & "-" & Mid(FIN_DATE, 7, 2) & " " & "00:00:00"

                        End If

                        ' The announcement date converted here is written to the ANN_DATE column,
                        ' while the CRE_AME column always gets an empty string.
                        If ANN_DATE = "99999999" Then
                            CRE_AMET = "9999-12-31 00:00:00"
                        Else

                            CRE_AMET = CInt(Mid(ANN_DATE, 1, 4)) & "-" & Mid(ANN_DATE, 5, 2) & "-" & Mid(ANN_DATE, 7, 2) & " " & "00:00:00"

                        End If


                        SQLSTR = ""
                        SQLSTR = ""
                        SQLSTR = "Insert Into REFTRS(TAR_CL, TAR_ST, THAIDESCR, ENGDESCR, " _
                            & "G_UNIT, ANN_NO, ANN_DATE, STR_DATE, FIN_DATE, CRE_AME)"
                        ' Values follow the column list order, so CRE_AMET lands in ANN_DATE.
                        SQLSTR = SQLSTR & "values('" & SqlText(TAR_CL) & "','" & SqlText(TAR_ST) & "','" & SqlText(THAIDESCR) _
                        & "','" & SqlText(ENGDESCR) & "','" & SqlText(MY_UNIT) & "','" & SqlText(ANN_NO) _
                        & "','" & SqlText(CRE_AMET) & "','" & SqlText(STR_DATET) _
                        & "','" & SqlText(FIN_DATET) & "','" & SqlText(CRE_AME) & "')"
                        cmd.CommandText = SQLSTR
                        cmd.ExecuteNonQuery()

                    End If
                End While
                ' Reached only after every line has been inserted; until then the delete is not
                ' visible to others.
                tr.Commit()
            Catch ex As Exception
                tr.Rollback()
                Dim msgStr As String = ""
                ' The message is chosen by matching parts of the SQL Server error text,
                ' case-insensitively; anything else gets a generic message.
                If InStr(UCase(ex.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                    msgStr = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                ElseIf InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                    msgStr = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                ElseIf InStr(UCase(ex.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                    msgStr = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                Else
                    msgStr = "Other Error is Not Save"
                End If
                MessageBox.Show(msgStr, "ZenneLin")
            End Try
            ' Runs after both commit and rollback, so the grid always reloads to show what the
            ' table actually holds.
            Conn.CloseConnection(SqlConn)
            file.Close()
            sSQLrec.Clear()
            Set_DataGrid()
            PopupWait.Close()
            ' Set after the refill because Set_DataGrid clears it.
            flagImport = True
        Else
            ' Reached when the file is missing, for example after a failed download; only the wait
            ' popup is closed.
            PopupWait.Close()
        End If
    End Sub


    Private Sub btn_close_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    Private Sub btn_Cdel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Cdel.Click
        ' The new-row placeholder has no bound data row, so there is nothing to delete.
        If DG_ISOType.CurrentRow Is Nothing OrElse DG_ISOType.CurrentRow.IsNewRow Then Exit Sub
        ' Only marks the row Deleted in sSQLrec; the database changes when the user saves.
        CType(DG_ISOType.CurrentRow.DataBoundItem, DataRowView).Delete()
    End Sub

    Private Sub btn_Csave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Csave.Click
        Dim SQLStr As String = "delete from REFTRS"
        ' The builder generates insert, update and delete commands from sSQLda's select on REFTRS,
        ' which it needs for Update to work.
        Dim sSQLcb As New SqlCommandBuilder(sSQLda)
        ' GetChanges returns Nothing when no row is added, edited or deleted; the grid is then
        ' simply reloaded.
        changes = sSQLrec.GetChanges
        If Not (changes Is Nothing) Then

            ' After an import the grid was just reloaded from the table, so success is reported
            ' without calling the adapter.
            If flagImport Then
                MsgBox("Update Success")
            Else
                Try
                    sSQLda.Update(sSQLrec.Tables("REFTRS"))
                    MsgBox("Update Success")
                Catch ex As SqlException
                    Dim msgStr As String = ""
                    If InStr(UCase(ex.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                        msgStr = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(ex.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                        msgStr = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(ex.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                        msgStr = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                    Else
                        msgStr = "Other Error is Not Save"
                    End If
                    MessageBox.Show(msgStr, "ZenneLin")
                    Conn.CloseConnection(SqlConn)
                    ' Leaves before the reload so the user's edits stay in the grid for
                    ' correction.
                    Exit Sub
                Catch dbex As DBConcurrencyException
                    ' Falls through to the reload below, which discards the local edits in favour
                    ' of the database rows.
                    MessageBox.Show("Data was changed by another user. The grid is reloaded.", "ZenneLin")
                    Conn.CloseConnection(SqlConn)
                End Try
            End If
        End If

        ' Cleared before the refill because Fill appends to existing tables.
        sSQLrec.Clear()
        Set_DataGrid()
        txt_filename.Text = ""
    End Sub

    Private Sub btAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btAdd.Click

        ' In a grid that lets users add rows, the last row is the new-row placeholder, so moving
        ' the current cell there starts a new record.
        Dim No As Integer = DG_ISOType.Rows.Count - 1
        DG_ISOType.CurrentCell = DG_ISOType.Rows(No).Cells(0)
    End Sub
End Class
