Imports System.IO
Imports System.Data.SqlClient

Public Class Master_PackUnit
    Dim Conn As New Cls_connection(modGParam.StrConn)
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    Dim sSQLda As New SqlDataAdapter
    Dim changes As DataSet
    Dim dt As New DataTable
    Dim dr As DataRow
    Dim flagImport As Boolean = False
    Dim intcount As Integer = 0
    Private Sub Set_DataGrid()
        Try
            modGParam.SqlConn = Conn.OpenConnection("")
            modGParam.strsql = " Select * from RFPKG "
            sSQLda = Conn.SelectDataAdapter(modGParam.strsql, "tblUnit", modGParam.SqlConn)
            sSQLda.Fill(sSQLrec, "tblUnit")
            With DG_Unit
                .DataSource = sSQLrec.Tables("tblUnit")
            End With
            Conn.CloseConnection(modGParam.SqlConn)
            With DG_Unit
                .Columns(0).Width = 80
                .Columns(1).Width = 200
            End With

        Catch ex As Exception
            Conn.CloseConnection(modGParam.SqlConn)
        End Try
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
        Call Set_DataGrid()
    End Sub
    '======================= Import ======================
    Private Sub btn_Import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Import.Click
        ' Reads a fixed-width text file into a new table named Customer, shows it in place of the
        ' database rows and sets flagImport, so that the next Save replaces the whole RFPKG table
        ' with the file's rows.
        Dim File_Name, P_unit_c, P_unit_n, str_date, del_date, fin_date As String
        File_Name = txt_filename.Text

        Dim n As Integer
        Dim FileNumber As Short
        ' Works from the bottom up so each Delete does not shift the indexes still to be visited;
        ' Count - 2 starts above the grid's trailing new-row placeholder. The deletions stay
        ' pending in tblUnit.
        For n = DG_Unit.Rows.Count - 2 To 1 Step -1
            CType(Me.DG_Unit.Rows(n).DataBoundItem, DataRowView).Delete()

        Next

        PopupWait.Show()
        ' With no file chosen, the reference file is downloaded into the download folder under the
        ' program directory, and that path is then used.
        If Trim(txt_filename.Text) = "" Then
            Dim File_Name_Url As String = "http://refdata.example/cusref/REFPKG.TXT"
            Dim str_file As String = My.Application.Info.DirectoryPath + "\download\REFPKG.txt"
            ' Download_File shows its own error and returns normally, so a failed download falls
            ' through to the File.Exists check below.
            Call Download_File(File_Name_Url, str_file)
            txt_filename.Text = str_file
            File_Name = txt_filename.Text
        End If
        If File.Exists(File_Name) = True Then
            ' FreeFile returns an unused file number for the FileOpen, LineInput and EOF calls
            ' that follow; a record length of -1 keeps the default.
            FileNumber = FreeFile()
            ' Save looks the new rows up by the table name Customer, so this name must match it.
            dt = New DataTable("Customer")
            FileOpen(FileNumber, File_Name, OpenMode.Input, OpenAccess.Read, OpenShare.Default, -1)

            ' All six columns are strings, so the dates are stored as text in the form yyyy-MM-dd
            ' 00:00:00.
            Dim dc_B_c As New DataColumn("G_UNITC")
            dc_B_c.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc_B_c)

            Dim dc_B_n As New DataColumn("G_UNITN")
            dc_B_n.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc_B_n)
            ' แทรกและเพิ่มเรื่ยนชื่อย่อ
            Dim dc_B_n_s As New DataColumn("G_UNITN_S")
            dc_B_n_s.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc_B_n_s)
            Dim dc_B_t As New DataColumn("STR_DATE")
            dc_B_t.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc_B_t)

            Dim dc_B_p As New DataColumn("FIN_DATE")
            dc_B_p.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc_B_p)

            ' CRE_AME is always filled with an empty string.
            Dim dc_B_n69 As New DataColumn("CRE_AME")
            dc_B_n69.DataType = System.Type.GetType("System.String")
            dt.Columns.Add(dc_B_n69)
            Dim Line_input As String
            Dim P_unit_n_s As String
            ' A line whose date is blank or not a number refuses the import: the file and PopupWait
            ' are closed, and the grid, whose rows were cleared above, is loaded again, so a Save
            ' after it deletes nothing.
            Try
                Do While Not EOF(FileNumber)

                    dr = dt.NewRow
                    ' Each line is fixed-width and Mid is 1-based: the code is columns 1-2, the
                    ' name 3-127, the short name 128-252, the start date 640-647 and the finish
                    ' date 662-669. Mid returns an empty string past the end of a short line.
                    Line_input = LineInput(FileNumber)
                    P_unit_c = Trim(Mid(Line_input, 1, 2))
                    P_unit_n = Trim(Trim(Mid(Line_input, 3, 125)))
                    P_unit_n_s = Trim(Trim(Mid(Line_input, 128, 125)))
                    del_date = Trim(Mid(Line_input, 640, 8))
                    fin_date = Mid(Line_input, 662, 8)
                    str_date = ""
                    ' The sentinel 99999999 becomes 9999-12-31. Otherwise only the year goes
                    ' through CInt, so for 12345678 the result is 1234-56-78 00:00:00, with the
                    ' month and day copied as they stand.
                    If del_date = "99999999" Then
                        str_date = "9999-12-31 00:00:00"
                    Else
                        str_date = CInt(Mid(del_date, 1, 4)) & "-" & Mid(del_date, 5, 2) & "-" & Mid(del_date, 7, 2) & " 00:00:00"
                    End If
                    ' The finish date is not trimmed, so it must fill all eight columns to match
                    ' the sentinel.
                    If fin_date = "99999999" Then
                        fin_date = "9999-12-31 00:00:00"
                    Else
                        fin_date = CInt(Mid(fin_date, 1, 4)) & "-" & Mid(fin_date, 5, 2) & "-" & Mid(fin_date, 7, 2) & " 00:00:00"
                    End If

                    dr.Item("G_UNITC") = P_unit_c
                    dr.Item("G_UNITN") = P_unit_n
                    dr.Item("G_UNITN_S") = P_unit_n_s
                    dr.Item("STR_DATE") = str_date
                    dr.Item("FIN_DATE") = fin_date
                    dr.Item("CRE_AME") = ""
                    dt.Rows.Add(dr)
                Loop
            Catch ex As InvalidCastException
                PopupWait.Close()
                FileClose(FileNumber)
                MessageBox.Show("Other Error is Not Save", "ZenneLin")
                sSQLrec.Clear()
                Call Set_DataGrid()
                Exit Sub
            End Try

            ' Reached only when every line parsed; the file is closed next through FileClose's
            ' ParamArray form.
            PopupWait.Close()
            '======================== clr =======================
            Dim FileToClose(0) As Integer
            FileToClose(0) = FileNumber
            FileClose(FileToClose)

            '====================================================
            If sSQLrec.Tables.Contains("Customer") Then sSQLrec.Tables.Remove("Customer")
            ' Adding dt puts Customer beside tblUnit in sSQLrec, so GetChanges in Save sees both
            ' the new rows and the rows deleted from tblUnit.
            sSQLrec.Tables.Add(dt)
            ' The grid now shows the file's rows, while tblUnit keeps its pending deletions out of
            ' view.
            Me.DG_Unit.DataSource = sSQLrec.Tables("Customer")
            flagImport = True
        Else
            ' For a missing file, only the wait popup is closed; the rows deleted above stay
            ' pending and flagImport is unchanged.
            PopupWait.Close()
        End If
    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        'ลบ grid
        If DG_Unit.CurrentRow Is Nothing OrElse DG_Unit.CurrentRow.IsNewRow Then Exit Sub
        ' Delete only marks the row, or drops it if it was newly added; nothing reaches the
        ' database until Save.
        CType(DG_Unit.CurrentRow.DataBoundItem, DataRowView).Delete()
    End Sub

    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        Dim strDelete As String = "delete from RFPKG"
        ' The builder derives the INSERT, UPDATE and DELETE commands from the adapter's Select *
        ' from RFPKG. When the adapter runs them, it gives them the select command's connection
        ' and transaction.
        Dim s As New SqlCommandBuilder(sSQLda)
        ' GetChanges returns Nothing when no table has pending edits; Save then goes straight to
        ' the reload.
        changes = sSQLrec.GetChanges()
        If Not (changes Is Nothing) Then
            If flagImport = True Then
                Dim tr As SqlTransaction = Nothing
                Try
                    modGParam.SqlConn = Conn.OpenConnection("")
                    ' The full-table delete and the inserts share one transaction, so RFPKG is
                    ' either fully replaced or left as it was.
                    tr = modGParam.SqlConn.BeginTransaction()
                    Dim cmdDelete As New SqlCommand(strDelete, modGParam.SqlConn, tr)
                    cmdDelete.ExecuteNonQuery()
                    ' These settings carry over to the generated insert commands, so they run on
                    ' this connection inside tr.
                    sSQLda.SelectCommand.Connection = modGParam.SqlConn
                    sSQLda.SelectCommand.Transaction = tr
                    ' Every Customer row is in the Added state, so only INSERTs run. The tblUnit
                    ' deletions in changes are not passed here, because the delete statement has
                    ' already emptied the table.
                    sSQLda.Update(changes.Tables("Customer"))
                    tr.Commit()
                    Conn.CloseConnection(modGParam.SqlConn)
                    MsgBox("Update Success")
                Catch Oex As SqlException
                    If tr IsNot Nothing Then tr.Rollback()
                    Dim Merr As String = ""
                    ' Picks a user message by matching the SQL Server error text: duplicate key,
                    ' null in a required column, or truncated data. Any other error falls to the
                    ' generic message.
                    If InStr(UCase(Oex.Message), "DUPLICATE", vbTextCompare) > 0 Then
                        Merr = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                    ElseIf (InStr(UCase(Oex.Message), "CANNOT INSERT THE VALUE NULL", vbTextCompare) > 0) Then
                        Merr = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                    ElseIf (InStr(UCase(Oex.Message), "TRUNCATED", vbTextCompare) > 0) Then
                        Merr = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                    Else
                        Merr = "Other Error is Not Save"
                    End If
                    MessageBox.Show(Merr, "ZenneLin")
                    Conn.CloseConnection(modGParam.SqlConn)
                    ' Leaving here skips the reload, so the imported rows and flagImport stay in
                    ' place for another Save.
                    Exit Sub
                End Try
            Else
                Try
                    ' This path applies the grid's edits to tblUnit row by row. The adapter opens
                    ' its connection for the update and closes it again if it found it closed.
                    sSQLda.Update(sSQLrec.Tables("tblUnit"))
                    MsgBox("Update Success")
                Catch Oex As SqlException
                    Dim Merr As String = ""
                    If InStr(UCase(Oex.Message), "DUPLICATE", vbTextCompare) > 0 Then
                        Merr = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                    ElseIf (InStr(UCase(Oex.Message), "CANNOT INSERT THE VALUE NULL", vbTextCompare) > 0) Then
                        Merr = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                    ElseIf (InStr(UCase(Oex.Message), "TRUNCATED", vbTextCompare) > 0) Then
                        Merr = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                    Else
                        Merr = "Other Error is Not Save"
                    End If
                    MessageBox.Show(Merr, "ZenneLin")
                    Conn.CloseConnection(modGParam.SqlConn)
                    Exit Sub
                Catch dbex As DBConcurrencyException
                    ' Raised when an UPDATE or DELETE affects no row. Execution then falls through
                    ' to the reload below, so the grid shows the current database rows.
                    MessageBox.Show("Data was changed by another user. The grid is reloaded.", "ZenneLin")
                    Conn.CloseConnection(modGParam.SqlConn)
                End Try

            End If


        End If
        ' Clear empties every table before Set_DataGrid fills tblUnit again, so rows are not added
        ' twice.
        sSQLrec.Clear()
        Set_DataGrid()
        ' Blanking the path means the next import with no file chosen downloads the reference file
        ' again.
        txt_filename.Text = ""
        flagImport = False
    End Sub

    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        ' The last grid row is the new-row placeholder; making it current starts a new record.
        Dim intRow As Integer = DG_Unit.Rows.Count - 1

        DG_Unit.CurrentCell = DG_Unit.Rows(intRow).Cells(0)
    End Sub

    ''' <summary>
    ''' Streams the HTTP response into filename, creating the file or overwriting it, and creates
    ''' the download folder if needed.
    ''' </summary>
    Private Sub Download_File(ByVal str_url As String, ByVal filename As String)
        Dim myStringWebResource As New System.Uri(str_url)
        Dim MyLocalFolder As String = My.Application.Info.DirectoryPath + "\download\"
        Try
            If Not System.IO.Directory.Exists(MyLocalFolder) Then
                MkDir(MyLocalFolder)
            End If

            Dim myHttpWebRequest As System.Net.HttpWebRequest = System.Net.HttpWebRequest.Create(myStringWebResource)
            Dim myHttpWebResponse As System.Net.HttpWebResponse = myHttpWebRequest.GetResponse()
            Dim myStream As IO.Stream = myHttpWebResponse.GetResponseStream()
            Dim myBuffer(4096) As Byte
            ' Download and save the file.
            Dim fstream As New System.IO.FileStream(filename, System.IO.FileMode.Create)
            Dim l As Integer
            Do
                ' Read returns 0 only at the end of the stream, which ends the loop.
                l = myStream.Read(myBuffer, 0, 4096)
                If l > 0 Then
                    fstream.Write(myBuffer, 0, l)
                End If
            Loop While l > 0
            fstream.Close()
            myStream.Close()
            myHttpWebResponse.Close()
        Catch ex As Exception
            ' Errors are shown but not rethrown, so the caller carries on either way.
            MessageBox.Show(ex.Message, "Warning!!")
        Finally

        End Try
    End Sub

    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click

        gbSearch.Visible = True

    End Sub
    Private Sub btSearchGB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearchGB.Click
        ' Searches resume at intcount, which persists across clicks, so repeated clicks step
        ' through successive matches; any other cbSearch text does nothing.
        If cbSearch.Text = "Code" Then
            For Each r As DataGridViewRow In DG_Unit.Rows
                Try
                    ' Once intcount runs past the last row, Rows(intcount) throws and the catch
                    ' resets it to 0, so the loop wraps to the top. The match is a
                    ' case-insensitive substring test.
                    If Not IsDBNull(DG_Unit.Rows(intcount).Cells(0).Value) Then
                        If InStr(UCase(DG_Unit.Rows(intcount).Cells(0).Value), UCase(txSearch.Text), vbTextCompare) > 0 Then
                            DG_Unit.CurrentCell = DG_Unit(0, intcount)
                            ' Moving one row past the match makes the next click start after it.
                            intcount = intcount + 1 ' แก้การ search หลายค้น
                            Exit For
                        End If
                    End If
                    intcount = intcount + 1
                Catch ex As Exception
                    intcount = 0
                End Try

            Next
        ElseIf cbSearch.Text = "Name" Then
            For Each r As DataGridViewRow In DG_Unit.Rows
                Try
                    If Not IsDBNull(DG_Unit.Rows(intcount).Cells(1).Value) Then
                        If InStr(UCase(DG_Unit.Rows(intcount).Cells(1).Value), UCase(txSearch.Text), vbTextCompare) > 0 Then
                            DG_Unit.CurrentCell = DG_Unit(1, intcount)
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

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Hides and clears the search panel; intcount is kept, so a later search resumes where the
        ' last one stopped.
        txSearch.Text = ""
        gbSearch.Visible = False
    End Sub
End Class
