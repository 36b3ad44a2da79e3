' A Windows form for keeping the port_lodgement table in a grid. On load, Set_DataGrid fills the
' shared DataSet sSQLrec through sSQLda and binds its "tblPort" table. Import reads a fixed-width
' text file into a separate "RTC" table in the same DataSet and rebinds the grid to it; if no path
' is given, the file is downloaded first. Save then either replaces the whole database table with
' the imported rows in one transaction or sends the grid edits through the adapter, and afterwards
' reloads the grid. Search walks the rows from the position in intcount, which is kept between
' clicks.
Imports System
Imports System.Net
Imports System.IO
Imports System.IO.File
Imports Microsoft.VisualBasic

Public Class Master_Shedno
    Private Conn As New Cls_connection(modGParam.StrConn)
    ''' <summary>
    ''' Holds both "tblPort" and, after an import, "RTC", so GetChanges in Save sees pending rows
    ''' from either table.
    ''' </summary>
    Private sSQLrec As New DataSet
    Private cSQLrec As New DataSet
    ''' <summary>
    ''' Built by Set_DataGrid from the port_lodgement select. Save builds a SqlCommandBuilder on it,
    ''' so the insert, update and delete commands come from that select.
    ''' </summary>
    Private sSQLda As New SqlClient.SqlDataAdapter
    Private changes As DataSet
    Private dt As New DataTable
    Private dr As DataRow
    ''' <summary>
    ''' Chooses the save branch. It is set only by a successful import and cleared by each
    ''' Set_DataGrid.
    ''' </summary>
    Private flagImport As Boolean = False
    ''' <summary>
    ''' Search position kept across clicks, so the next search starts one row past the last match.
    ''' </summary>
    Private intcount As Integer = 0

    ''' <summary>
    ''' Fill adds to whatever rows tblPort already holds, so before a reload Save empties the
    ''' DataSet first.
    ''' </summary>
    Private Sub Set_DataGrid()
        Try
            modGParam.SqlConn = Conn.OpenConnection("")
            modGParam.strsql = " Select * from port_lodgement "

            sSQLda = Conn.SelectDataAdapter(modGParam.strsql, "tblPort", modGParam.SqlConn)
            sSQLda.Fill(sSQLrec, "tblPort")

            With DG_RTCShed
                .DataSource = sSQLrec.Tables("tblPort")
            End With

            ' The grid is bound to the disconnected DataSet, so closing here does not stop edits.
            Conn.CloseConnection(SqlConn)

            'Set Grid Width
            With DG_RTCShed
                .Columns(0).Width = 100
                .Columns(1).Width = 250

                .Columns(1).ValueType = System.Type.GetType("System.String")
            End With

        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
        ' Any reload sends Save back to the normal edit branch.
        flagImport = False
    End Sub


    Private Sub btn_browe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_browe.Click
        OPFile.InitialDirectory = Environment.CurrentDirectory()
        OPFile.Title = "Open Text File"

        OPFile.Filter = "Text files (*.txt)|*.txt"
        OPFile.FilterIndex = 1
        OPFile.RestoreDirectory = True

        If OPFile.ShowDialog = Windows.Forms.DialogResult.OK Then
            txt_filename.Text = OPFile.FileName
        End If

    End Sub

    Private Sub btn_Import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Import.Click
        Dim filename As String = txt_filename.Text
        Dim FF As Short
        Dim arline As String
        Dim code_TR As String
        Dim name_TR As String
        Dim code_item As String
        Dim name_item As String

        Dim lenfile As Integer = 0

        ' Counts down from the last data row, where Count - 2 skips the new-row placeholder, so
        ' each Delete does not shift rows still to be visited.
        For i As Integer = DG_RTCShed.Rows.Count - 2 To 1 Step -1
            CType(DG_RTCShed.Rows(i).DataBoundItem, DataRowView).Delete()
        Next

        PopupWait.Show()

        ' With a blank path, the reference file is downloaded into a download folder under the
        ' application directory and that path is used.
        If Trim(txt_filename.Text) = "" Then
            Dim str_url As String = "http://refdata.example/cusref/REFARS.TXT"
            Dim str_file As String = My.Application.Info.DirectoryPath & "\download\REFARS.txt"

            Call Download_File(str_url, str_file)
            txt_filename.Text = str_file
            filename = txt_filename.Text

        End If


        ' A missing file, including a failed download, only closes the popup and leaves the grid
        ' as it was.
        If File.Exists(filename) Then
            FF = FreeFile()

            'create a temporary data table to hold data
            dt = New DataTable("RTC")

            FileOpen(FF, filename, OpenMode.Input, OpenAccess.Read)
            Dim myColumn_so As New DataColumn("lodgement_code")
            myColumn_so.DataType = Type.GetType("System.String")
            dt.Columns.Add(myColumn_so)

            Dim myColumn_no As New DataColumn("lodgement_name")
            myColumn_no.DataType = Type.GetType("System.String")
            dt.Columns.Add(myColumn_no)

            ' Each line is fixed-width. Characters 1-4 are the code and characters 5-39 the name,
            ' both trimmed. For "AB12Main Shed", code is "AB12" and name is "Main Shed". A line of
            ' four characters or fewer gives an empty name.
            Do Until EOF(FF)
                dr = dt.NewRow()
                arline = LineInput(FF)
                code_item = Trim(Mid(arline, 1, 4))
                name_item = Trim(Mid(arline, 5, 35))
                dr("lodgement_code") = code_item
                dr("lodgement_name") = name_item

                dt.Rows.Add(dr)

            Loop

            PopupWait.Close()

            FileClose(FF)

            'add datatable to dataset
            If sSQLrec.Tables.Contains("RTC") Then
                sSQLrec.Tables.Remove("RTC")
            End If
            sSQLrec.Tables.Add(dt)

            ' The imported rows are in the Added state, which is what lets GetChanges pick them up
            ' at save.
            DG_RTCShed.DataSource = sSQLrec.Tables("RTC")

            flagImport = True

        Else
            PopupWait.Close()
        End If

    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    Private Sub btn_Cdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cdel.Click
        ' Nothing is deleted when no row is selected or the selection is the new-row placeholder.
        If DG_RTCShed.CurrentRow Is Nothing OrElse DG_RTCShed.CurrentRow.IsNewRow Then Exit Sub
        CType(DG_RTCShed.CurrentRow.DataBoundItem, DataRowView).Delete()

    End Sub

    Private Sub btn_Csave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Csave.Click
        Dim strDel As String = "delete from port_lodgement"
        ' The builder attaches to sSQLda and must exist before Update so the adapter has commands
        ' to run.
        Dim cb As New SqlClient.SqlCommandBuilder(sSQLda)


        ' Nothing is returned when there are no pending changes; the method then goes straight to
        ' the reload.
        changes = sSQLrec.GetChanges()

        If Not (changes Is Nothing) Then
            If flagImport = True Then
                'This is the first time to import data from file. Case of replace all old data with these data.
                Dim tr As SqlClient.SqlTransaction = Nothing
                Try
                    SqlConn = Conn.OpenConnection("")
                    ' The delete and the inserts share one transaction, so a failed insert rolls
                    ' back the delete and the old rows remain.
                    tr = SqlConn.BeginTransaction()

                    'Delete old data
                    Dim cmdDelete As New SqlClient.SqlCommand(strDel, SqlConn, tr)
                    cmdDelete.ExecuteNonQuery()

                    'Insert new data, in the same transaction as the delete
                    sSQLda.SelectCommand.Connection = SqlConn
                    sSQLda.SelectCommand.Transaction = tr
                    ' Each Added row of "RTC" becomes an insert into port_lodgement through the
                    ' builder's insert command.
                    sSQLda.Update(changes.Tables("RTC"))
                    tr.Commit()

                    Conn.CloseConnection(SqlConn)

                    MsgBox("Update Success")

                Catch ex2 As SqlClient.SqlException
                    If tr IsNot Nothing Then tr.Rollback()
                    Dim errstr As String

                    errstr = ""

                    ' Picks a user message by searching the SQL error text for duplicate key, NULL
                    ' insert or truncation, with a fallback for anything else. The method exits
                    ' without reloading, so the unsaved rows stay in the grid.
                    If InStr(UCase(ex2.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                        errstr = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(ex2.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                        errstr = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(ex2.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                        errstr = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                    Else
                        errstr = "Other Error is Not Save"
                    End If

                    MessageBox.Show(errstr, "ZenneLin")
                    Conn.CloseConnection(SqlConn)
                    Exit Sub
                End Try
            Else
                Try
                    ' Only tblPort is written in this branch, sending the grid's added, edited and
                    ' deleted rows.
                    sSQLda.Update(sSQLrec.Tables("tblPort"))
                    MsgBox("Update Success")
                Catch ex2 As SqlClient.SqlException
                    Dim errstr As String

                    errstr = ""

                    If InStr(UCase(ex2.Message), "DUPLICATE", CompareMethod.Text) > 0 Then
                        errstr = "มีข้อมูล Duplicate ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(ex2.Message), "CANNOT INSERT THE VALUE NULL", CompareMethod.Text) > 0 Then
                        errstr = "ป้อนข้อมูลไม่ครบ ไม่สามารถบันทึกได้"
                    ElseIf InStr(UCase(ex2.Message), "TRUNCATED", CompareMethod.Text) > 0 Then
                        errstr = "Field ข้อมูลที่่ป้อน มีขนาดเกินกว่า ฐานข้อมูลกำหนด ไม่สามารถบันทึกได้"
                    Else
                        errstr = "Other Error is Not Save"
                    End If

                    MessageBox.Show(errstr, "ZenneLin")
                    Conn.CloseConnection(SqlConn)
                    Exit Sub
                Catch dbex As DBConcurrencyException
                    MessageBox.Show("Data was changed by another user. The grid is reloaded.", "ZenneLin")
                    Conn.CloseConnection(SqlConn)
                End Try
            End If

        End If

        ' Empties every table, pending rows included, before Set_DataGrid refills tblPort.
        sSQLrec.Clear()


        Set_DataGrid()

        ' With the path cleared, the next import downloads again unless a file is browsed.
        Me.txt_filename.Text = ""

    End Sub

    Private Sub Master_Shedno_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Set_DataGrid()
    End Sub

    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        ' The last grid row is the new-row placeholder, so moving the current cell there starts a
        ' new record.
        Dim gridLastselected As Integer = DG_RTCShed.Rows.Count - 1

        DG_RTCShed.CurrentCell = DG_RTCShed.Rows(gridLastselected).Cells(0)
    End Sub

    Private Sub btSearchGB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearchGB.Click
        ' The For Each only limits the number of tries; the row is read by intcount. The match is
        ' a case-insensitive substring. If a match is at row 3, the cell moves there and intcount
        ' becomes 4, so the next click continues from row 4. Once intcount passes the last row,
        ' the index throws and the catch resets it to 0, so later clicks start at the top.
        If cbSearch.Text = "Code" Then
            For Each row As DataGridViewRow In Me.DG_RTCShed.Rows

                Try
                    If Not IsDBNull(DG_RTCShed.Rows(intcount).Cells(0).Value) Then
                        If InStr(UCase(DG_RTCShed.Rows(intcount).Cells(0).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then

                            DG_RTCShed.CurrentCell = DG_RTCShed(0, intcount)
                            intcount = intcount + 1
                            Exit For

                        End If
                    End If

                    intcount = intcount + 1

                Catch ex As System.Exception
                    intcount = 0
                End Try

            Next

        ElseIf cbSearch.Text = "Name" Then
            For Each row As DataGridViewRow In Me.DG_RTCShed.Rows

                Try
                    If Not IsDBNull(DG_RTCShed.Rows(intcount).Cells(1).Value) Then
                        If InStr(UCase(DG_RTCShed.Rows(intcount).Cells(1).Value), UCase(txSearch.Text), CompareMethod.Text) > 0 Then

                            DG_RTCShed.CurrentCell = DG_RTCShed(1, intcount)
                            intcount = intcount + 1
                            Exit For

                        End If
                    End If

                    intcount = intcount + 1

                Catch ex As System.Exception
                    intcount = 0
                End Try

            Next

        End If
    End Sub

    ''' <summary>
    ''' Creates the download folder if needed and streams the response into the file, overwriting
    ''' it. Errors are shown, not thrown, so the caller goes on and its File.Exists check decides.
    ''' </summary>
    Private Sub Download_File(ByVal str_url As String, ByVal filename As String)
        Dim str_dirname As String

        Dim uri As New System.Uri(str_url)

        str_dirname = My.Application.Info.DirectoryPath & "\download\"

        Try
            If Not System.IO.Directory.Exists(str_dirname) Then
                MkDir(str_dirname)
            End If

            Dim request As HttpWebRequest = CType(HttpWebRequest.Create(uri), HttpWebRequest)
            Dim response As HttpWebResponse = CType(request.GetResponse(), HttpWebResponse)
            Dim responseStream As Stream = response.GetResponseStream()

            Dim iRead As Integer
            Dim buf(4096) As Byte
            Dim fstr As New System.IO.FileStream(filename, IO.FileMode.Create)

            Do
                ' Read returns 0 at the end of the stream, which ends the loop.
                iRead = responseStream.Read(buf, 0, 4096)
                If iRead > 0 Then
                    fstr.Write(buf, 0, iRead)
                End If

            Loop Until iRead <= 0

            fstr.Close()
            responseStream.Close()
            response.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Warning!!")
        Finally
        End Try

    End Sub

    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click
        ' The search panel stays hidden until this button shows it.
        gbSearch.Visible = True
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Hiding the panel clears the search text but leaves intcount as it was.
        txSearch.Text = ""
        gbSearch.Visible = False
    End Sub
End Class
