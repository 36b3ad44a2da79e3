Imports System.Data.SqlClient
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Net
Imports System.Text

Public Class Master_SeqTariff
    ''' <summary>
    ''' Conn supplies every database connection on this form; Set_DataGrid, btn_Import_Click and
    ''' btn_Csave_Click each open and close their own connection through it.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' Holds the "REFDRT" table bound to the grid. btn_Import_Click also adds an empty "Customer"
    ''' table here, and btn_Csave_Click sends the pending row changes from it.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    ''' <summary>
    ''' Set_DataGrid replaces this adapter on every load. btn_Csave_Click builds its insert, update
    ''' and delete commands from whatever adapter is current here.
    ''' </summary>
    Dim sSQLda As New SqlDataAdapter
    Dim changes As DataSet
    Dim dt As DataTable = New DataTable
    Dim dr As DataRow
    ''' <summary>
    ''' Set to True after a file import and reset to False by btn_Csave_Click. While it is True,
    ''' saving skips the adapter update and only reloads the grid.
    ''' </summary>
    Dim flagImport As Boolean = False
    ''' <summary>
    ''' Calls Marshal.ReleaseComObject until the reference count reaches zero, so every reference
    ''' this runtime wrapper holds is dropped. Errors are swallowed, and the caller's variable is
    ''' set to Nothing in all cases.
    ''' </summary>
    Private Sub ReleaseComObject(ByRef Reference As Object)
        Try
            Do While System.Runtime.InteropServices.Marshal.ReleaseComObject(Reference) > 0
            Loop
        Catch
        Finally
            Reference = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Kills every process named "Excel" and returns how many were killed. A process that cannot be
    ''' killed is reported in a message box and is not counted.
    ''' </summary>
    Private Function closeExcel() As Int16
        closeExcel = 0
        Dim p As Process
        For Each p In System.Diagnostics.Process.GetProcessesByName("Excel")
            Try
                p.Kill()
                closeExcel = closeExcel + 1
            Catch ex As Exception
                MsgBox("exception : " & ex.ToString)
            Finally
            End Try
        Next
    End Function

    ''' <summary>
    ''' Reloads the grid with all of REFDRT. Fill adds into the existing "REFDRT" table of sSQLrec,
    ''' so callers that want a fresh copy clear the dataset first.
    ''' </summary>
    Private Sub Set_DataGrid()
        Try
            SqlConn = Conn.OpenConnection("")
            strsql = " Select * from REFDRT "
            sSQLda = Conn.SelectDataAdapter(strsql, "REFDRT", SqlConn)
            sSQLda.Fill(sSQLrec, "REFDRT")
            With DG_ISOType
                .DataSource = sSQLrec.Tables("REFDRT")
            End With
            Conn.CloseConnection(SqlConn)
            ' Fixed widths for fifteen columns by position. If the table has fewer columns, the
            ' index error lands in the Catch below, which only closes the connection.
            With DG_ISOType
                .Columns(0).Width = 150
                .Columns(1).Width = 100
                .Columns(2).Width = 100
                .Columns(3).Width = 100
                .Columns(4).Width = 100
                .Columns(5).Width = 100
                .Columns(6).Width = 100
                .Columns(7).Width = 100
                .Columns(8).Width = 100
                .Columns(9).Width = 200
                .Columns(10).Width = 100
                .Columns(11).Width = 100
                .Columns(12).Width = 100
                .Columns(13).Width = 200
                .Columns(14).Width = 200
            End With
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub


    ''' <summary>
    ''' The dialog filters for .txt files only. A .zip reaches the import either through the
    ''' automatic download or by typing its path.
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

    ''' <summary>
    ''' The grid is filled once when the form opens; later reloads come from the import and save
    ''' handlers.
    ''' </summary>
    Private Sub Master_country_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Set_DataGrid()

    End Sub
    ''' <summary>
    ''' Shell32 treats a zip file path as a folder, so its items are copied into distinationPath
    ''' with option flag 4. The archive is then deleted, which leaves only the extracted files.
    ''' </summary>
    Public Sub UnZip(ByVal path As String, ByVal distinationPath As String)
        Dim objApp As New Shell32.Shell
        Dim objDir As Shell32.Folder
        Dim objCZF As Shell32.Folder
        If Directory.Exists(distinationPath) = False Then
            Directory.CreateDirectory(distinationPath)
        End If
        objDir = objApp.NameSpace(distinationPath)
        objCZF = objApp.NameSpace(path)
        ' CopyHere is given the zip's item list, so the entries are extracted at the top level of
        ' the destination folder.
        objDir.CopyHere(objCZF.Items, 4)
        Kill(path)
    End Sub
    ''' <summary>
    ''' Streams the HTTP response into filename. Any failure is shown in a message box and
    ''' swallowed, so the caller only learns of it when the file it expects is missing.
    ''' </summary>
    Private Sub Download_File(ByVal str_url As String, ByVal filename As String)
        Dim tmp_url As New System.Uri(str_url)
        Dim tmp_request As System.Net.HttpWebRequest
        Dim tmp_response As System.Net.HttpWebResponse
        Dim rStream As Stream
        Dim tmp_dir As String = My.Application.Info.DirectoryPath & "\download\"
        Try
            If Directory.Exists(tmp_dir) = False Then
                ' The download folder under the application directory is created on first use.
                ' btn_Import_Click expects both the archive and the extracted text file to be in
                ' it.
                MkDir(tmp_dir)
            End If

            tmp_request = CType(System.Net.WebRequest.Create(tmp_url), System.Net.HttpWebRequest)
            tmp_response = CType(tmp_request.GetResponse(), System.Net.HttpWebResponse)
            rStream = tmp_response.GetResponseStream()
            Dim count As Integer
            Dim buffer(4096) As Byte
            Dim fStream As New FileStream(filename, FileMode.Create)
            Do
                ' Read returns up to 4096 bytes and returns 0 only at the end of the stream; the
                ' loop writes exactly the bytes read each time.
                count = rStream.Read(buffer, 0, 4096)
                If count > 0 Then fStream.Write(buffer, 0, count)
            Loop While count > 0
            fStream.Close()
            rStream.Close()
            tmp_response.Close()
        Catch exp As Exception
            MessageBox.Show(exp.Message, "Warning!!")
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the whole REFDRT table from a fixed-width text file, or from a zip holding one.
    ''' Afterwards the grid is reloaded from the database.
    ''' </summary>
    Private Sub btn_Import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Import.Click

        Dim isoId, isoStar, isoStop, isoDesc, isoDesc_Local, isoCur, dErrChk As String
        Dim strQuery, strline As String
        Dim nRows As Integer = 0
        Dim TAR_CL As String
        Dim TAR_SE As String
        Dim PRIVILEGE As String
        Dim DUTY_CODE As String
        Dim AD_V As String
        Dim SPEC_DUTY As String
        Dim SPEC_CODE As String
        Dim STR_DATE As String
        Dim FIN_DATE As String
        Dim CRE_AME As String
        Dim DESCR As String
        Dim ANN_NO As String
        Dim ANN_DATE As String
        Dim ANN_REMARK As String
        Dim ANN_REMARK2 As String
        Dim STR_DATE_STR As String
        Dim FIN_DATE_STR As String
        Dim ANN_DATE_STR As String
        Dim Itemcode, Unit As String
        Dim Max_column As Int16
        Dim i As Integer
        Dim ext As String
        Dim filename As String = ""
        Dim Drow As Integer
        Dim Dcolumn As Integer
        Dim cRow As Integer
        Dim SBPRICELIST As String
        Dim obj1, rowheading As String
        Dim getstr() As String
        Dim getfile As String
        Dim filnname_dlyy As String
        Dim filenamedl As String
        Dim fl_zip As String = ""
        Dim cntload As Integer = 0
        obj1 = txt_filename.Text
        Drow = 0
        Dcolumn = 0
        ' Count - 2 leaves out the trailing new-row placeholder. Rows are deleted from the end
        ' backwards so that the indexes still to be visited stay valid.
        Drow = DG_ISOType.Rows.Count - 2
        For cRow = Drow To 0 Step -1
            CType(DG_ISOType.Rows(cRow).DataBoundItem, DataRowView).Delete()
        Next
        Dcolumn = 0

        SBPRICELIST = ""
        ext = ""
        filename = My.Application.Info.DirectoryPath & "\download\REFDRT.txt"

        PopupWait.Show()
        ' When no path is given, the archive is downloaded into the download folder. Its path is
        ' then written back to the textbox and used as the import source.
        If Trim(txt_filename.Text) = "" Then
            filenamedl = "http://tiffalive.tiffaedi.com/cusref/REFDRT.ZIP"
            fl_zip = My.Application.Info.DirectoryPath & "\download\REFDRT.ZIP"
            Call Download_File(filenamedl, fl_zip)
            txt_filename.Text = fl_zip
            obj1 = txt_filename.Text
        End If
        If File.Exists(obj1) Then
            getstr = Split(Replace(obj1, "/", "\"), "\")
            getfile = getstr(getstr.Length - 1)
            ' LastIndexOf is zero-based while Mid is one-based, hence the +2. For "REFDRT.ZIP" the
            ' dot is at index 6, so Mid starts at 8 and returns "ZIP". With no dot, the whole file
            ' name is returned.
            ext = Mid(getfile, getfile.LastIndexOf(".") + 2)
            ' Removing the file name from the full path leaves its folder with a trailing
            ' backslash; the archive is extracted there.
            filnname_dlyy = Replace(obj1, getfile, "")
            If UCase(Trim(ext)) = "ZIP" Then
                Dim fl_nameun As String = ""
                fl_nameun = Replace(UCase(obj1), ".ZIP", "")
                If Trim(UCase(getfile.Substring(getfile.Length - 3))) = "ZIP" Then
                    Call UnZip(obj1, filnname_dlyy)
                End If
                ' Replaces every "ZIP", ignoring case, anywhere in the path with "txt". For
                ' example, …\download\REFDRT.ZIP becomes …\download\REFDRT.txt, so the archive
                ' must contain a text file with the same base name.
                filename = Replace(obj1, "ZIP", "txt", Compare:=CompareMethod.Text)
            Else
                filename = obj1
            End If
            ' This table gets columns but no rows. It is bound to the grid only until Set_DataGrid
            ' rebinds the grid to REFDRT at the end of the import.
            dt = New DataTable("Customer")

            Dim col7 As DataColumn = New DataColumn("TAR_CL")
            col7.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(col7)


            Dim col8 As DataColumn = New DataColumn("TAR_SE")
            col8.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(col8)


            Dim col9 As DataColumn = New DataColumn("PRIVILEGE")
            col9.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(col9)

            Dim col10 As DataColumn = New DataColumn("DUTY_CODE")
            col10.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(col10)


            Dim col11 As DataColumn = New DataColumn("AD_V")
            col11.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(col11)

            Dim col14 As DataColumn = New DataColumn("SPEC_DUTY")
            col14.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(col14)

            Dim col13 As DataColumn = New DataColumn("SPEC_CODE")
            col13.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(col13)

            Dim col4 As DataColumn = New DataColumn("ANN_NO")
            col4.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(col4)

            Dim col3 As DataColumn = New DataColumn("ANN_DATE")
            col3.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(col3)

            Dim col5 As DataColumn = New DataColumn("ANN_REMARK")
            col5.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(col5)

            Dim col12 As DataColumn = New DataColumn("STR_DATE")
            col12.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(col12)

            Dim col2 As DataColumn = New DataColumn("FIN_DATE")
            col2.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(col2)

            Dim col1 As DataColumn = New DataColumn("CRE_AME")
            col1.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(col1)

            Dim col6 As DataColumn = New DataColumn("DESCR")
            col6.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(col6)

            Dim col15 As DataColumn = New DataColumn("ANN_REMARK2")
            col15.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(col15)
            cntload = 0

            ' The file is decoded with code page 874. The fixed character positions below count
            ' characters after this decoding.
            Dim fileReader As New System.IO.StreamReader(filename, System.Text.Encoding.GetEncoding(874))
            strQuery = "Delete from REFDRT"
            SqlConn = Conn.OpenConnection("")
            ' The delete and the inserts are one transaction: a line the database refuses, or whose
            ' date is not a number, undoes them all; the import is refused with a message and
            ' REFDRT keeps its rows.
            Dim tr As SqlTransaction = SqlConn.BeginTransaction()
            Dim cmd As New SqlCommand(strQuery, SqlConn, tr)
            Try
                cmd.ExecuteNonQuery()
                While Not fileReader.EndOfStream
                    strline = fileReader.ReadLine()
                    ' Fixed-width layout, in 1-based character positions: 1-12, 13-17, 18-20, 21,
                    ' 22-39, 40-57, 58-60, 61-70, 71-78, 79-334, 335-342, 343-350, 351-3350 and
                    ' 3351-3862. Mid returns an empty string for a field that starts past the end
                    ' of a short line.
                    TAR_CL = Mid(strline, 1, 12)
                    TAR_SE = Mid(strline, 13, 5)
                    PRIVILEGE = Trim(Mid(strline, 18, 3))
                    DUTY_CODE = Mid(strline, 21, 1)
                    AD_V = Trim(Mid(strline, 22, 18))
                    SPEC_CODE = Mid(strline, 40, 18)
                    SPEC_DUTY = Trim(Mid(strline, 58, 3))
                    CRE_AME = Mid(strline, 61, 10)
                    STR_DATE = Trim(Mid(strline, 71, 8))
                    DESCR = Trim(Mid(strline, 79, 256))
                    FIN_DATE = Trim(Mid(strline, 335, 8))
                    ANN_DATE = Mid(strline, 343, 8)
                    ' ANN_NO is not read from the file; every imported row gets "1".
                    ANN_NO = "1"
                    ANN_REMARK = Mid(strline, 351, 3000)
                    ANN_REMARK2 = Trim(Mid(strline, 3351, 512))
                    ' The all-nines value maps to the largest date literal. Otherwise the eight
                    ' digits are split as year, month and day. CInt on the year drops leading
                    ' zeros, so "0123" becomes "123". A blank or non-numeric year makes CInt
                    ' throw.
                    If FIN_DATE = "99999999" Then
                        FIN_DATE_STR = "9999-12-31 00:00:00"
                    Else
                        FIN_DATE_STR = CInt(Mid(FIN_DATE, 1, 4)) & "-" & _
                        Mid(FIN_DATE, 5, 2) & "-" & Mid(FIN_DATE, 7, 2) & _
                        " 00:00:00"
                    End If

                    If ANN_DATE = "99999999" Then
                        ANN_DATE_STR = "9999-12-31 00:00:00"
                    Else
                        ANN_DATE_STR = CInt(Mid(ANN_DATE, 1, 4)) & "-" & _
                        Mid(ANN_DATE, 5, 2) & "-" & Mid(ANN_DATE, 7, 2) & _
                        " 00:00:00"
                    End If

                    If STR_DATE = "99999999" Then
                        STR_DATE_STR = "9999-12-31 00:00:00"
                    Else
                        STR_DATE_STR = CInt(Mid(STR_DATE, 1, 4)) & "-" & _
                        Mid(STR_DATE, 5, 2) & "-" & Mid(STR_DATE, 7, 2) & _
                         " 00:00:00"
                    End If

                    strQuery = ""
                    strQuery = "Insert Into REFDRT(TAR_CL, TAR_SE, PRIVILEGE, DUTY_CODE, AD_V, SPEC_DUTY, SPEC_CODE, ANN_NO, ANN_DATE, ANN_REMARK, STR_DATE, FIN_DATE, CRE_AME, DESCR, ANN_REMARK2)"
                    ' AD_V and SPEC_CODE are placed in the statement as bare numbers without
                    ' quotes. The other text values have single quotes doubled.
                    strQuery += "values('" & TAR_CL.Replace("'", "''") & "','" & TAR_SE.Replace("'", "''") & "','" & PRIVILEGE.Replace("'", "''") & "','" & DUTY_CODE.Replace("'", "''") & "'," & _
                        AD_V & "," & SPEC_CODE & ",'" & SPEC_DUTY.Replace("'", "''") & "'"
                    ' The values follow the column list order. Note that the SPEC_DUTY column
                    ' receives SPEC_CODE and the SPEC_CODE column receives SPEC_DUTY, just as the
                    ' earlier Mid calls define them.
                    strQuery += ",'" & CRE_AME.Replace("'", "''") & "','" & STR_DATE_STR.Replace("'", "''") & "','" & DESCR.Replace("'", "''") & "','" & FIN_DATE_STR.Replace("'", "''") & "','" & _
                        ANN_DATE_STR.Replace("'", "''") & "','" & ANN_NO & "','" & ANN_REMARK.Replace("'", "''") & "','" & ANN_REMARK2.Replace("'", "''") & "')"
                    ' A line is sent only when both unquoted fields are numeric. Other lines,
                    ' including blank ones, are skipped without a message and do not roll back the
                    ' import.
                    If IsNumeric(AD_V) AndAlso IsNumeric(SPEC_CODE) Then
                        cmd.CommandText = strQuery
                        cmd.ExecuteNonQuery()
                    End If

                End While
                tr.Commit()
            Catch ex As Exception
                tr.Rollback()
                Dim strErr As String = ""
                ' The database error is classified by substrings of its upper-cased message, and
                ' one of three fixed texts or a generic text is shown. Any error not matching
                ' these substrings gets the generic text.
                If InStr(UCase((ex.Message)), "DUPLICATE", CompareMethod.Text) > 0 Then
                    strErr = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                ElseIf InStr(UCase((ex.Message)), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                    strErr = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                ElseIf InStr(UCase((ex.Message)), "TRUNCATED", CompareMethod.Text) > 0 Then
                    strErr = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                Else
                    strErr = "Other Error is Not Save"
                End If
                MessageBox.Show(strErr, "ZenneLin")
            End Try
            ' These lines run after both the commit and the rollback paths, so the connection and
            ' the file are released either way.
            Conn.CloseConnection(SqlConn)
            fileReader.Close()

            ' The "Customer" table is removed before it is added again, because adding a second
            ' table with the same name to a DataSet throws.
            If sSQLrec.Tables.Contains("Customer") Then
                sSQLrec.Tables.Remove("Customer")
            End If
            sSQLrec.Tables.Add(dt)

            DG_ISOType.DataSource = sSQLrec.Tables("Customer")
            flagImport = True
            ' This reload replaces the grid's data source with REFDRT as it now stands in the
            ' database, so the grid shows the imported rows or the rows kept after a rollback.
            Call Set_DataGrid()
            PopupWait.Close()

        Else
            PopupWait.Close()
        End If

    End Sub


    ''' <summary>
    ''' Compares cell 0 with strItemCode and cell 1 with strItemMeasure. Because the operator is
    ''' And, both comparisons are always evaluated.
    ''' </summary>
    Function Is_Duplicate_Grid(ByVal strItemCode As String, ByVal strItemMeasure As String) As Boolean
        For Each row As DataGridViewRow In DG_ISOType.Rows
            If row.Cells(0).Value = strItemCode And _
                row.Cells(1).Value = strItemMeasure Then
                Return True
            Else
                Return False
            End If
        Next
    End Function


    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        ' Does nothing when no row is selected or when the selected row is the new-row
        ' placeholder, which has no DataRowView behind it.
        If DG_ISOType.CurrentRow Is Nothing OrElse DG_ISOType.CurrentRow.IsNewRow Then Exit Sub
        ' The row is only marked as deleted in sSQLrec; nothing reaches the database until
        ' btn_Csave_Click runs the adapter update.
        CType(DG_ISOType.CurrentRow.DataBoundItem, DataRowView).Delete()
    End Sub

    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        Dim strDel As String = "delete from REFDRT"
        ' The command builder derives insert, update and delete commands from the adapter's SELECT
        ' of REFDRT. For updates and deletes this needs a primary key or a unique column in the
        ' result.
        Dim cmb As SqlCommandBuilder = New SqlCommandBuilder(sSQLda)
        ' GetChanges returns Nothing when no row is added, modified or deleted. In that case the
        ' handler goes straight to the reload.
        changes = sSQLrec.GetChanges
        If Not changes Is Nothing Then
            If flagImport = True Then
            Else
                Try
                    sSQLda.Update(sSQLrec.Tables("REFDRT"))
                    MsgBox("Update Success")
                Catch sqlEx As SqlClient.SqlException
                    Dim strErr As String = ""
                    If InStr(UCase((sqlEx.Message)), "DUPLICATE", CompareMethod.Text) > 0 Then
                        strErr = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase((sqlEx.Message)), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                        strErr = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase((sqlEx.Message)), "TRUNCATED", CompareMethod.Text) > 0 Then
                        strErr = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                    Else
                        strErr = "Other Error is Not Save"
                    End If
                    MessageBox.Show(strErr, "ZenneLin")
                    Conn.CloseConnection(SqlConn)
                    ' On a database error the method leaves before the reload, so the user's
                    ' pending edits stay in the grid and can be corrected and saved again.
                    Exit Sub
                Catch dbex As DBConcurrencyException
                    ' A concurrency conflict falls through to the reload below, which discards the
                    ' pending edits.
                    MessageBox.Show("Data was changed by another user. The grid is reloaded.", "ZenneLin")
                    Conn.CloseConnection(SqlConn)
                End Try
            End If

        End If
        ' Clearing the dataset before the refill stops Fill from adding the fresh rows to the old
        ' ones. It also drops any changes that were not saved.
        sSQLrec.Clear()
        Set_DataGrid()
        flagImport = False
        txt_filename.Text = ""
    End Sub

    ''' <summary>
    ''' Moves the current cell to the first cell of the last grid row so that the user can start
    ''' typing a new row there.
    ''' </summary>
    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        Dim row As Integer = DG_ISOType.Rows.Count - 1
        DG_ISOType.CurrentCell = DG_ISOType.Rows(row).Cells(0)

    End Sub
    ''' <summary>
    ''' Checks a text file for repeated keys. For each line, the file is reopened and the first 17
    ''' characters, which are the 12-character and 5-character fields, are compared with every later
    ''' line.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim obj1 As String = txt_filename.Text
        Dim getstr() As String
        Dim cnt As Integer = 0
        Dim reader As New StreamReader(obj1, System.Text.Encoding.GetEncoding(874))
        Dim i As Integer
        i = 0
        Do While Not reader.EndOfStream
            Dim line As String = reader.ReadLine()
            i = i + 1
            ' check other lines.
            Dim i2 As Integer = 0
            ' A new reader is opened for each outer line, so the file is read n+1 times for n
            ' lines.
            Dim reader2 As New StreamReader(obj1, System.Text.Encoding.GetEncoding(874))
            Dim line2 As String
            Do While Not reader2.EndOfStream
                line2 = reader2.ReadLine()
                i2 = i2 + 1
                ' check other lines.
                If (i2 > i) Then
                    If Mid(line, 1, 17) = Mid(line2, 1, 17) Then
                        MessageBox.Show("Duplicate value " + Mid(line, 1, 12) + "," + Mid(line, 13, 5))
                    End If
                End If
            Loop

        Loop
    End Sub


End Class
